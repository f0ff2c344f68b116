' Stand-in for the test engine's user defect classification (host program): the stored
' classification form and the drop-down control in which a user chooses one by its key.

Namespace MelroLia.TSEngine.UserDefectClassification

    ''' <summary>
    ''' A user classification form, stored as a BinaryFormatter image in
    ''' LongParameter.ParameterBinary under the form's key.
    ''' </summary>
    <Serializable()> _
    Public Class UserClassifications

        Private mEntries() As Entry

        Public Property Entries() As Entry()
            Get
                Return mEntries
            End Get
            Set(ByVal value As Entry())
                mEntries = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' How one defect type is classified. UserDefectName is an ID into UserDefectNames: below
    ''' 0 none, 0 the defect type's own name.
    ''' </summary>
    <Serializable()> _
    Public Structure Entry
        Public DefectType As RadiantCommon20.DefectEnumBase.DefectEnum
        Public UserClassification As Integer
        Public UserDefectName As Integer
        Public Report As Boolean
    End Structure

    ''' <summary>
    ''' The drop-down in which a user chooses a user classification form: one TextBox that
    ''' holds the form's key.
    ''' </summary>
    Public Class UserClassificationUserControl
        Inherits UserControl

        Private mKeyTextBox As New TextBox()

        Public Sub New(ByVal key As String)
            mKeyTextBox.Dock = DockStyle.Fill
            mKeyTextBox.Text = key
            Height = mKeyTextBox.Height
            Controls.Add(mKeyTextBox)
        End Sub

        Public Property Key() As String
            Get
                Return mKeyTextBox.Text
            End Get
            Set(ByVal value As String)
                mKeyTextBox.Text = value
            End Set
        End Property

    End Class

End Namespace
