' Stand-in for the test engine, the host program that loads these tests: only what the tests
' call, so that their code runs here. The real engine is not part of this project.

Namespace MelroLia.TSEngine

    ''' <summary>
    ''' The base of every test the engine loads; it keeps the settings that all tests share.
    ''' </summary>
    Public MustInherit Class TestBase

        Private mDescription As String
        Private mNotes As String
        Private mUserClassification As String

        Public Overridable Property Description() As String
            Get
                Return mDescription
            End Get
            Set(ByVal value As String)
                mDescription = value
            End Set
        End Property

        Public Overridable Property Notes() As String
            Get
                Return mNotes
            End Get
            Set(ByVal value As String)
                mNotes = value
            End Set
        End Property

        ''' <summary>
        ''' The key of the user classification form the test's defects are classified by.
        ''' </summary>
        Public Overridable Property UserClassification() As String
            Get
                Return mUserClassification
            End Get
            Set(ByVal value As String)
                mUserClassification = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Marks a setting as a test parameter.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Property)> _
    Public Class TSTestParameterAttribute
        Inherits Attribute

        Private mIsParameter As Boolean

        Public Sub New(ByVal isParameter As Boolean)
            mIsParameter = isParameter
        End Sub

    End Class

    Public Module TSEngineModule

        Private mDBSettings As String

        ''' <summary>
        ''' The engine's database settings: here the path of the master data file, a
        ''' TS_MasterDataSet written by DataSet.WriteXml.
        ''' </summary>
        Public Property DBSettings() As String
            Get
                Return mDBSettings
            End Get
            Set(ByVal value As String)
                mDBSettings = value
            End Set
        End Property

    End Module

End Namespace
