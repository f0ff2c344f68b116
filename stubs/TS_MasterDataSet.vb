' Stand-in for the test engine's master data (host program): a typed DataSet with the two
' tables that the tests read, and table adapters that read it from the file that
' TSEngineModule.DBSettings names instead of the engine's database.

Imports System.Data
Imports System.IO

Namespace MelroLia.TSEngine

    Public Class TS_MasterDataSet
        Inherits DataSet

        Private mLongParameter As LongParameterDataTable
        Private mUserDefectNames As UserDefectNamesDataTable

        Public Sub New()
            DataSetName = "TS_MasterDataSet"
            mLongParameter = New LongParameterDataTable()
            mUserDefectNames = New UserDefectNamesDataTable()
            Tables.Add(mLongParameter)
            Tables.Add(mUserDefectNames)
        End Sub

        Public ReadOnly Property LongParameter() As LongParameterDataTable
            Get
                Return mLongParameter
            End Get
        End Property

        Public ReadOnly Property UserDefectNames() As UserDefectNamesDataTable
            Get
                Return mUserDefectNames
            End Get
        End Property

        ''' <summary>
        ''' Long parameters by key; ParameterBinary may be null.
        ''' </summary>
        Public Class LongParameterDataTable
            Inherits DataTable

            Public Sub New()
                MyBase.New("LongParameter")
                Columns.Add("Key", GetType(String))
                Columns.Add("ParameterBinary", GetType(Byte()))
            End Sub

            Public ReadOnly Property Count() As Integer
                Get
                    Return Rows.Count
                End Get
            End Property

            Default Public ReadOnly Property Item(ByVal index As Integer) As LongParameterRow
                Get
                    Return DirectCast(Rows(index), LongParameterRow)
                End Get
            End Property

            Protected Overrides Function GetRowType() As Type
                Return GetType(LongParameterRow)
            End Function

            Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
                Return New LongParameterRow(builder)
            End Function
        End Class

        Public Class LongParameterRow
            Inherits DataRow

            Friend Sub New(ByVal builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            Public ReadOnly Property ParameterBinary() As Byte()
                Get
                    Return DirectCast(Me("ParameterBinary"), Byte())
                End Get
            End Property

            Public Function IsParameterBinaryNull() As Boolean
                Return IsNull("ParameterBinary")
            End Function
        End Class

        ''' <summary>
        ''' The names users give to defects, by ID.
        ''' </summary>
        Public Class UserDefectNamesDataTable
            Inherits DataTable

            Public Sub New()
                MyBase.New("UserDefectNames")
                Columns.Add("ID", GetType(Integer))
                Columns.Add("DefectName", GetType(String))
            End Sub

            Public ReadOnly Property Count() As Integer
                Get
                    Return Rows.Count
                End Get
            End Property

            Default Public ReadOnly Property Item(ByVal index As Integer) As UserDefectNamesRow
                Get
                    Return DirectCast(Rows(index), UserDefectNamesRow)
                End Get
            End Property

            Protected Overrides Function GetRowType() As Type
                Return GetType(UserDefectNamesRow)
            End Function

            Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
                Return New UserDefectNamesRow(builder)
            End Function
        End Class

        Public Class UserDefectNamesRow
            Inherits DataRow

            Friend Sub New(ByVal builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            Public ReadOnly Property DefectName() As String
                Get
                    Return DirectCast(Me("DefectName"), String)
                End Get
            End Property
        End Class

    End Class

End Namespace

Namespace MelroLia.TSEngine.TS_MasterDataSetTableAdapters

    Public Class LongParameterTableAdapter

        ''' <summary>
        ''' The LongParameter rows whose Key equals key.
        ''' </summary>
        Public Function GetDataByKey(ByVal key As String) As TS_MasterDataSet.LongParameterDataTable
            Dim table As New TS_MasterDataSet.LongParameterDataTable()
            For Each row As DataRow In MasterData.Read().LongParameter.Rows
                If Object.Equals(row("Key"), key) Then table.ImportRow(row)
            Next
            Return table
        End Function

    End Class

    Public Class UserDefectNamesTableAdapter

        ''' <summary>
        ''' The UserDefectNames rows with that ID.
        ''' </summary>
        Public Function GetDataByID(ByVal id As Integer) As TS_MasterDataSet.UserDefectNamesDataTable
            Dim table As New TS_MasterDataSet.UserDefectNamesDataTable()
            For Each row As DataRow In MasterData.Read().UserDefectNames.Rows
                If Object.Equals(row("ID"), id) Then table.ImportRow(row)
            Next
            Return table
        End Function

    End Class

    Friend Module MasterData

        ''' <summary>
        ''' The master data in the file that DBSettings names; empty when there is no such file.
        ''' </summary>
        Friend Function Read() As TS_MasterDataSet
            Dim data As New TS_MasterDataSet()
            If File.Exists(TSEngineModule.DBSettings) Then data.ReadXml(TSEngineModule.DBSettings)
            Return data
        End Function

    End Module

End Namespace
