' Stand-in for the test engine's master data (host program): a typed DataSet with the two
' tables that the tests read, and table adapters that read it from the file that
' TSEngineModule.DBSettings names instead of the engine's database.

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
        ''' What the typed tables share: their row count and their rows by index.
        ''' </summary>
        Public MustInherit Class TypedDataTable(Of TRow As DataRow)
            Inherits DataTable

            Protected Sub New(ByVal tableName As String)
                MyBase.New(tableName)
            End Sub

            Public ReadOnly Property Count() As Integer
                Get
                    Return Rows.Count
                End Get
            End Property

            Default Public ReadOnly Property Item(ByVal index As Integer) As TRow
                Get
                    Return DirectCast(Rows(index), TRow)
                End Get
            End Property

            Protected Overrides Function GetRowType() As Type
                Return GetType(TRow)
            End Function
        End Class

        ''' <summary>
        ''' Long parameters by key; ParameterBinary may be null.
        ''' </summary>
        Public Class LongParameterDataTable
            Inherits TypedDataTable(Of LongParameterRow)

            Public Sub New()
                MyBase.New("LongParameter")
                Columns.Add("Key", GetType(String))
                Columns.Add("ParameterBinary", GetType(Byte()))
            End Sub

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
            Inherits TypedDataTable(Of UserDefectNamesRow)

            Public Sub New()
                MyBase.New("UserDefectNames")
                Columns.Add("ID", GetType(Integer))
                Columns.Add("DefectName", GetType(String))
            End Sub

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
            Return MasterData.Matching(New TS_MasterDataSet.LongParameterDataTable(), "Key", key)
        End Function

    End Class

    Public Class UserDefectNamesTableAdapter

        ''' <summary>
        ''' The UserDefectNames rows with that ID.
        ''' </summary>
        Public Function GetDataByID(ByVal id As Integer) As TS_MasterDataSet.UserDefectNamesDataTable
            Return MasterData.Matching(New TS_MasterDataSet.UserDefectNamesDataTable(), "ID", id)
        End Function

    End Class

    Friend Module MasterData

        ''' <summary>
        ''' Fills found with the rows of its table in the master data file that DBSettings names
        ''' whose column holds value; leaves it empty when there is no such file.
        ''' </summary>
        Friend Function Matching(Of T As DataTable)(ByVal found As T, ByVal column As String, ByVal value As Object) As T
            Dim data As New TS_MasterDataSet()
            If File.Exists(TSEngineModule.DBSettings) Then data.ReadXml(TSEngineModule.DBSettings)
            For Each row As DataRow In data.Tables(found.TableName).Rows
                If Object.Equals(row(column), value) Then found.ImportRow(row)
            Next
            Return found
        End Function

    End Module

End Namespace
