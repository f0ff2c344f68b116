''' <summary>
''' Choosing the user classification form in the grid, and the lookups that name defects and say
''' which are reported from the form stored in the engine's master data.
''' </summary>
Public Class UserClassificationTests

    ''' <summary>
    ''' xUnit builds a new instance for each test, so this constructor rewrites the master data file
    ''' before every test. The lookups read that file through TSEngineModule.DBSettings.
    ''' </summary>
    Public Sub New()
        Dim form As New UserClassifications()
        ' Expected results by entry: DarkPixel with -1 gives "[None]" and reports. BrightPixel
        ' with 0 gives its own type name and, with Report left False, is not reported.
        ' DarkPixelPair with ID 7 gives "Mura" and classification -2. BrightPixelPair with ID 8
        ' has no name row and gives an empty name. PixelCluster with classification 3 gets ID 3
        ' but keeps its found name.
        form.Entries = New Entry() { _
            New Entry With {.DefectType = DefectEnumBase.DefectEnum.DarkPixel, .UserDefectName = -1, .Report = True}, _
            New Entry With {.DefectType = DefectEnumBase.DefectEnum.BrightPixel, .UserDefectName = 0}, _
            New Entry With {.DefectType = DefectEnumBase.DefectEnum.DarkPixelPair, .UserClassification = -2, .UserDefectName = 7}, _
            New Entry With {.DefectType = DefectEnumBase.DefectEnum.BrightPixelPair, .UserDefectName = 8}, _
            New Entry With {.DefectType = DefectEnumBase.DefectEnum.PixelCluster, .UserClassification = 3, .UserDefectName = 7}}
        Dim image As New MemoryStream()
        ' The form is stored as a BinaryFormatter image, the form in which UserClassifications is
        ' kept under its key.
        Call New BinaryFormatter().Serialize(image, form)

        Dim data As New TS_MasterDataSet()
        ' Values go in column order, Key then ParameterBinary. "Empty Form" has a null binary,
        ' which the lookups must treat like a key that is not there.
        data.LongParameter.Rows.Add("Form A", image.ToArray())
        data.LongParameter.Rows.Add("Empty Form", DBNull.Value)
        ' Only IDs 7 and 9 exist, so the entry that points at ID 8 finds no row.
        data.UserDefectNames.Rows.Add(7, "Mura")
        data.UserDefectNames.Rows.Add(9, "Scratch")
        ' DBSettings is shared module state that MasterData.Matching reads on every lookup, so it
        ' must name the file before any lookup runs.
        TSEngineModule.DBSettings = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "MasterData.xml")
        data.WriteXml(TSEngineModule.DBSettings)
    End Sub

    <Fact()> _
    Public Sub DropDownEditsTheKeyInTheEngineControl()
        Dim test As New PixelDefects()
        test.UserClassification = "Form A"
        Dim shown As PropertyDescriptor = TypeDescriptor.GetProperties(test)("UserClassification")
        ' GetEditor returns the editor declared on the property. It must be the pixel-defect
        ' editor for the drop-down checks below to mean anything.
        Dim editor As UITypeEditor = DirectCast(shown.GetEditor(GetType(UITypeEditor)), UITypeEditor)
        Assert.IsType(Of UserClassificationPixelDefectEditor)(editor)

        Dim user As New ChoosingUser("Form B")
        Assert.Equal(UITypeEditorEditStyle.DropDown, editor.GetEditStyle(user))
        ' Without a context there is no grid to drop the control from, so the editor must report
        ' no edit style.
        Assert.Equal(UITypeEditorEditStyle.None, editor.GetEditStyle(Nothing))
        ' EditValue gets the IWindowsFormsEditorService from the context and drops down the engine
        ' control preloaded with the current key, "Form A". ChoosingUser swaps in "Form B", which
        ' is returned and stored.
        shown.SetValue(test, editor.EditValue(user, user, shown.GetValue(test)))
        Assert.Equal("Form A", user.ShownKey)
        Assert.Equal("Form B", test.UserClassification)
        ' An empty ServiceContainer offers no editor service, so EditValue must hand the value
        ' back unchanged.
        Assert.Equal("Form B", editor.EditValue(user, New ServiceContainer(), "Form B"))
    End Sub

    <Fact()> _
    Public Sub ConverterTakesKeysAsTheyAreAndShowsAnEditorAsEmpty()
        Dim converter As TypeConverter = TypeDescriptor.GetProperties(GetType(PixelDefects))("UserClassification").Converter
        Assert.IsType(Of UserClassificationExpandableObjectConverter)(converter)
        Assert.Equal("Form C", converter.ConvertFrom("Form C"))
        ' Turning an editor instance into a string must give an empty string rather than a type
        ' name.
        Assert.Equal(String.Empty, converter.ConvertTo(New UserClassificationPixelDefectEditor(), GetType(String)))
    End Sub

    <Fact()> _
    Public Sub SetUserDefectNameNamesEachDefectTypeByItsEntry()
        Assert.Equal("[None]", Named("Form A", DefectEnumBase.DefectEnum.DarkPixel).UserDefectName)
        Assert.Equal("BrightPixel", Named("Form A", DefectEnumBase.DefectEnum.BrightPixel).UserDefectName)
        Dim stored As DefectBase = Named("Form A", DefectEnumBase.DefectEnum.DarkPixelPair)
        Assert.Equal("Mura", stored.UserDefectName)
        Assert.Equal(-2, stored.UserClassificationID)
        Assert.Equal(String.Empty, Named("Form A", DefectEnumBase.DefectEnum.BrightPixelPair).UserDefectName)

        Dim classified As DefectBase = Named("Form A", DefectEnumBase.DefectEnum.PixelCluster)
        Assert.Equal("as found", classified.UserDefectName)
        Assert.Equal(3, classified.UserClassificationID)
    End Sub

    <Fact()> _
    Public Sub SetUserDefectNameLeavesTheDefectWhenNoFormIsStored()
        ' A key with no row and a key whose binary is null must both leave the defect exactly as
        ' found: name "as found", ID 5.
        For Each key As String In New String() {"No Such Form", "Empty Form"}
            Dim untouched As DefectBase = Named(key, DefectEnumBase.DefectEnum.DarkPixel)
            Assert.Equal("as found", untouched.UserDefectName)
            Assert.Equal(5, untouched.UserClassificationID)
        Next
    End Sub

    <Fact()> _
    Public Sub ReportGivesTheEntrysFlagAndReportsAllWhenNoFormIsStored()
        ' Report gives the entry's own flag, True for DarkPixel and False for BrightPixel. With no
        ' stored form it reports every defect.
        Assert.True(UserClassificationPixelDefectEditor.Report("Form A", Found(DefectEnumBase.DefectEnum.DarkPixel)))
        Assert.False(UserClassificationPixelDefectEditor.Report("Form A", Found(DefectEnumBase.DefectEnum.BrightPixel)))
        Assert.True(UserClassificationPixelDefectEditor.Report("No Such Form", Found(DefectEnumBase.DefectEnum.BrightPixel)))
        Assert.True(UserClassificationPixelDefectEditor.Report("Empty Form", Found(DefectEnumBase.DefectEnum.BrightPixel)))
    End Sub

    Private Shared Function Found(ByVal type As DefectEnumBase.DefectEnum) As DefectBase
        ' ID 5 and the name "as found" form a baseline, so a test can tell which fields the lookup
        ' changed.
        Return New ROIDotDefect With {.DefectEnum = type, .UserClassificationID = 5, .UserDefectName = "as found"}
    End Function

    Private Shared Function Named(ByVal key As String, ByVal type As DefectEnumBase.DefectEnum) As DefectBase
        Dim defect As DefectBase = Found(type)
        ' SetUserDefectName changes the defect in place, so Named returns the same object it
        ' passed in.
        UserClassificationPixelDefectEditor.SetUserDefectName(key, defect)
        Return defect
    End Function

    ''' <summary>
    ''' Stands for the property grid and its user: it opens the drop-down it is handed, notes the
    ''' key shown there and types another.
    ''' </summary>
    Private Class ChoosingUser
        Implements ITypeDescriptorContext, IWindowsFormsEditorService

        ''' <summary>
        ''' The key the simulated user types, and the key the drop-down held when it opened.
        ''' mShownKey stays Nothing until DropDownControl runs.
        ''' </summary>
        Private mKeyToType As String
        Private mShownKey As String

        Public Sub New(ByVal keyToType As String)
            mKeyToType = keyToType
        End Sub

        Public ReadOnly Property ShownKey() As String
            Get
                Return mShownKey
            End Get
        End Property

        ''' <summary>
        ''' A real grid blocks here until the drop-down closes. This version reads and replaces the
        ''' key at once, so EditValue sees the new key as soon as the call returns. The cast fails
        ''' if the editor drops down any other control.
        ''' </summary>
        Public Sub DropDownControl(ByVal control As Control) Implements IWindowsFormsEditorService.DropDownControl
            Dim dropDown As UserClassificationUserControl = DirectCast(control, UserClassificationUserControl)
            mShownKey = dropDown.Key
            dropDown.Key = mKeyToType
        End Sub

        ''' <summary>
        ''' There is nothing to close, because DropDownControl has already returned.
        ''' </summary>
        Public Sub CloseDropDown() Implements IWindowsFormsEditorService.CloseDropDown
        End Sub

        Public Function ShowDialog(ByVal dialog As Form) As DialogResult Implements IWindowsFormsEditorService.ShowDialog
            Return DialogResult.None
        End Function

        ''' <summary>
        ''' Only the editor service is offered, which is all that EditValue asks for here. Any other
        ''' request gets Nothing.
        ''' </summary>
        Public Function GetService(ByVal serviceType As Type) As Object Implements IServiceProvider.GetService
            If serviceType Is GetType(IWindowsFormsEditorService) Then Return Me
            Return Nothing
        End Function

        ''' <summary>
        ''' Container, Instance and PropertyDescriptor are all Nothing, so the editor must work from
        ''' the services alone.
        ''' </summary>
        Public ReadOnly Property Container() As IContainer Implements ITypeDescriptorContext.Container
            Get
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property Instance() As Object Implements ITypeDescriptorContext.Instance
            Get
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property PropertyDescriptor() As PropertyDescriptor Implements ITypeDescriptorContext.PropertyDescriptor
            Get
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Returning True lets the change go ahead.
        ''' </summary>
        Public Function OnComponentChanging() As Boolean Implements ITypeDescriptorContext.OnComponentChanging
            Return True
        End Function

        Public Sub OnComponentChanged() Implements ITypeDescriptorContext.OnComponentChanged
        End Sub

    End Class

End Class
