' Provides a pixel-defect test class whose settings are edited in a property grid, plus a
' drop-down editor and a type converter for its user classification property. The editor shows a
' user control in a drop-down and returns whatever key the control holds once it closes, while the
' converter lets the grid accept plain strings for that property. The editor's shared helpers load
' a binary-serialized set of classification entries from the parameter table by key, pick the
' entry whose defect type matches a given defect, and use it either to set the defect's
' classification and display name or to decide whether it is reported. The match predicate reads
' the defect type from a shared field, so that field must be set just before each search. The test
' class keeps its parameters in backing fields, exposes some width and height pairs both
' separately and as a combined size, and can drop near-duplicate dot defects from a list.
Imports System.ComponentModel
Imports System.ComponentModel.Design.Serialization
Imports System.Drawing.Design
Imports System.Windows.Forms.Design
Imports System.Drawing
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Runtime.Serialization

Imports RadiantCommon20
Imports RadiantCommonCS20.GeometryMath
Imports RadiantCommonCS20.ImageProcessUnSafe
Imports RadiantCommonCS20.ImageStatistics
Imports RadiantCommonCS20
Imports MelroLia.TSEngine.TS_MasterDataSet
Imports MelroLia.TSEngine.TSEngineModule
Imports MelroLia.TSEngine.UserDefectClassification
Imports System.Collections.Generic

''' <summary>
''' Property-grid drop-down editor for the user classification key. Its shared members also work
''' without an editor instance, turning a stored key into per-defect classification data.
''' </summary>
<Description("")> _
     <TypeConverter(GetType(UserClassificationExpandableObjectConverter))> _
     Friend Class UserClassificationPixelDefectEditor
    Inherits UITypeEditor

    ''' <summary>
    ''' Created anew on every edit, so no drop-down state carries over between edits.
    ''' </summary>
    Private mControl As UserClassificationUserControl
    Private mKey As String = String.Empty

    ''' <summary>
    ''' Shared slot that lets the Find predicate know which defect type to match, because Array.Find
    ''' passes the predicate only the entry. SetUserDefectName and Report each write it right before
    ''' searching.
    ''' </summary>
    Private Shared mDefectEnum As RadiantCommon20.DefectEnumBase.DefectEnum


    Public Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
        ' A drop-down is offered only when the grid supplies a context. Without one the base style
        ' is used, and the grid then shows no drop-down button.
        If context Is Nothing = False Then
            Return Drawing.Design.UITypeEditorEditStyle.DropDown
        End If

        Return MyBase.GetEditStyle(context)
    End Function

    Public Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
        Dim svc As IWindowsFormsEditorService = _
                 CType(provider.GetService(GetType(IWindowsFormsEditorService)), _
                                              IWindowsFormsEditorService)
        If Not svc Is Nothing Then

            ' The incoming object is assigned straight to the string key, relying on late
            ' conversion, so the control opens showing the current key.
            mKey = value
            mControl = New UserClassificationUserControl(mKey)

            ' DropDownControl blocks until the drop-down closes, so the control's Key is read only
            ' after the user is done with it.
            svc.DropDownControl(mControl)


            ' The control's key is returned as the new property value, even if it is unchanged.
            value = mControl.Key

            Return value

        End If
        ' With no editor service available, the base implementation is used, which hands the value
        ' back unchanged.
        Return MyBase.EditValue(context, provider, value)
    End Function

    <Browsable(False)> _
    Public Property Key() As String
        Get
            Return mKey
        End Get
        Set(ByVal Value As String)
            mKey = Value
        End Set
    End Property

    <Browsable(False)> _
    Public Overrides ReadOnly Property IsDropDownResizable() As Boolean
        Get
            ' Only defers to the base, so resizability is whatever UITypeEditor reports.
            Return MyBase.IsDropDownResizable
        End Get
    End Property

    ''' <summary>
    ''' Looks up the classification record stored under key and copies the entry that matches this
    ''' defect's type onto the defect. It returns early and leaves the defect untouched when no row
    ''' exists or the binary column is null.
    ''' </summary>
    Public Shared Sub SetUserDefectName(ByVal key As String, ByVal defect As DefectBase)

        Dim parameterTable As TS_MasterDataSet.LongParameterDataTable = New TS_MasterDataSetTableAdapters.LongParameterTableAdapter().GetDataByKey(key)

        If parameterTable.Count <= 0 Then Return ' No information
        If parameterTable(0).IsParameterBinaryNull() Then Return

        ' The first matching row holds the whole serialized UserClassifications object, and only
        ' that row is read.
        Dim rec() As Byte = parameterTable(0).ParameterBinary

        Dim ms As MemoryStream = New MemoryStream(rec)
        Dim ucs As UserClassifications
        ' Using disposes the memory stream after deserialization, so the deserialized object, not
        ' the stream, is what is used afterwards.
        Using ms
            Dim binaryFmt As IFormatter = New BinaryFormatter
            ucs = DirectCast(binaryFmt.Deserialize(ms), UserClassifications)
        End Using

        ' Must be set before Array.Find, because Find compares each entry against this shared
        ' value.
        mDefectEnum = defect.DefectEnum
        Dim en As Entry
        en = Array.Find(Of Entry)(ucs.Entries, AddressOf Find)

        ' The classification ID is always copied. The user defect name is set only when the ID is
        ' zero or negative.
        defect.UserClassificationID = en.UserClassification
        If en.UserClassification <= 0 Then
            ' For example, a UserDefectName of 0 gives the defect enum's own name, -1 gives
            ' "[None]", and 7 gives the name stored under ID 7 in the user defect names table.
            defect.UserDefectName = GetUserDefectName(en.UserDefectName, defect.DefectEnum)
        End If
    End Sub

    ''' <summary>
    ''' Decides whether a defect of this type should be reported. With no row or a null binary value
    ''' it returns True, so defects are reported by default.
    ''' </summary>
    Public Shared ReadOnly Property Report(ByVal key As String, ByVal defect As DefectBase) As Boolean
        Get
            ' Repeats SetUserDefectName's load and lookup steps, and it also overwrites the shared
            ' defect type used by Find.
            Dim parameterTable As TS_MasterDataSet.LongParameterDataTable = New TS_MasterDataSetTableAdapters.LongParameterTableAdapter().GetDataByKey(key)

            If parameterTable.Count <= 0 Then Return True ' No information
            If parameterTable(0).IsParameterBinaryNull() Then Return True

            Dim rec() As Byte = parameterTable(0).ParameterBinary

            Dim ms As MemoryStream = New MemoryStream(rec)
            Dim ucs As UserClassifications
            Using ms
                Dim binaryFmt As IFormatter = New BinaryFormatter
                ucs = DirectCast(binaryFmt.Deserialize(ms), UserClassifications)
            End Using

            mDefectEnum = defect.DefectEnum
            Dim en As Entry
            en = Array.Find(Of Entry)(ucs.Entries, AddressOf Find)
            ' The matched entry's Report flag becomes the result.
            Return en.Report
        End Get
    End Property

    ''' <summary>
    ''' Maps a user defect name ID to display text. Negative gives a fixed placeholder, zero gives
    ''' the built-in enum name, and a positive ID is looked up in the database.
    ''' </summary>
    Private Shared Function GetUserDefectName(ByVal userDefectNameID As Integer, ByVal defectEnum As RadiantCommon20.DefectEnumBase.DefectEnum) As String
        Dim defectName As String = String.Empty
        If userDefectNameID < 0 Then
            defectName = "[None]"
        ElseIf userDefectNameID = 0 Then
            defectName = defectEnum.ToString()
        Else
            Dim nameTable As TS_MasterDataSet.UserDefectNamesDataTable
            nameTable = (New TS_MasterDataSetTableAdapters.UserDefectNamesTableAdapter()).GetDataByID(userDefectNameID)
            ' If the positive ID has no row, the empty string set above is returned rather than a
            ' name.
            If Not nameTable Is Nothing AndAlso nameTable.Count > 0 Then
                defectName = nameTable(0).DefectName
            End If
        End If
        Return defectName
    End Function

    ''' <summary>
    ''' Predicate for Array.Find. It takes only the entry, so the target type comes from the shared
    ''' mDefectEnum.
    ''' </summary>
    Private Shared Function Find(ByVal en As Entry) As Boolean

        Return en.DefectType = mDefectEnum

    End Function

End Class

''' <summary>
''' Converter placed on the UserClassification property so the grid can treat the key as plain text
''' while still showing it as expandable.
''' </summary>
Public Class UserClassificationExpandableObjectConverter
    Inherits ExpandableObjectConverter

    Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As Type) As Boolean
        ' Declares it can convert to the editor type. The matching ConvertTo branch below yields
        ' an empty string when the value is an editor.
        If GetType(UserClassificationPixelDefectEditor) Is destinationType Then
            Return True
        End If
        Return MyBase.CanConvertTo(context, destinationType)
    End Function

    Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal sourceType As Type) As Boolean
        If GetType(String) Is sourceType Then
            Return True
        End If
        Return MyBase.CanConvertFrom(context, sourceType)
    End Function

    Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As Globalization.CultureInfo, ByVal value As Object) As Object
        ' String input is returned unchanged, because the property value is already the key
        ' string.
        If TypeOf value Is String Then
            Try
                Return value
            Catch e As Exception
                Throw New ArgumentException("Cannot convert '" & value.ToString & "' to type PassFailTypeEditor")
            End Try
        End If
        Return MyBase.ConvertFrom(context, culture, value)
    End Function

    Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
        ' An editor instance displays as an empty string. Every other value falls through to the
        ' base conversion.
        If GetType(String) Is destinationType AndAlso TypeOf value Is UserClassificationPixelDefectEditor Then
            Return String.Empty
        End If
        Return MyBase.ConvertTo(context, culture, value, destinationType)
    End Function

End Class

''' <summary>
''' Test whose parameters are tagged TSTestParameter, with Browsable deciding which of them appear
''' in the property grid.
''' </summary>
Public Class PixelDefects
    Inherits TestBase

    ''' <summary>
    ''' Fills a settings object with fixed application and product parameters and asks the security
    ''' class to verify them against the engine's database settings. The integer result is returned
    ''' as is.
    ''' </summary>
    Private Shadows Function CheckSecurity() As Integer
        Dim orig As New STYSettings
        With orig
            .ApplicationTitle = "PM-PTS-DT"
            .DisplayName = "PM-PTS-DT Display Defect Detection"
            .Version = 1
            .ProductCode = 95900
            .ParmA = 427822
            .ParmB = 0.98
            .ParmC = 0.556
            .ParmD = 0.886
            .ParmE = 0
            .STYType = RadiantCommon20.SecurityBase.SecurityType.SECURITY_STERLING
        End With

        Dim s As New RIHWSty.STYClass
        s.EngineSTYSetting = orig
        Return s.IsSecurityOK(TSEngineModule.DBSettings)
    End Function

    '''*********************************************************************************************************************************
    ''' <summary>
    '''     Removes any duplicate dot defects that are close to each other. Modifies DefectList directly.
    ''' </summary>
    ''' <param name="DefectList">All defects.</param>
    ''' <param name="m">It is assumed that all defects in DefectList have the same MeasurementBase in m.ObjectBase, but there is no checking that this is the case.</param>
    '''**********************************************************************************************************************************/
    Private Shadows Sub RemoveDuplicateDotDefects(ByRef DefectList As List(Of DefectBase), ByVal m As MeasurementBase)
        ' Walks each pair of dot defects once, with later entries compared against earlier ones. A
        ' later entry that IsEqual judges a match, using tolerance 0.5, is set to Nothing, so the
        ' first of each duplicate group is kept.
        Dim def1 As ROIDotDefect = Nothing
        Dim def2 As ROIDotDefect = Nothing

        Dim anyDuplicates As Boolean = False
        For k1 As Integer = 0 To DefectList.Count - 1
            ' An entry already nulled fails this TypeOf test, so a removed duplicate is never used
            ' as the reference for later comparisons.
            If TypeOf DefectList(k1) Is ROIDotDefect Then
                def1 = DirectCast(DefectList(k1), ROIDotDefect)
                For k2 As Integer = k1 + 1 To DefectList.Count - 1
                    ' The inner loop checks for Nothing because earlier passes may already have
                    ' cleared this slot.
                    If DefectList(k2) IsNot Nothing AndAlso TypeOf DefectList(k2) Is ROIDotDefect Then
                        def2 = DirectCast(DefectList(k2), ROIDotDefect)
                        If def2.IsEqual(def1, m, 0.5F) Then
                            DefectList(k2) = Nothing
                            anyDuplicates = True
                        End If
                    End If
                Next
            End If
        Next

        ' A new list is built only when something was removed. For example, [A, B, C] with C
        ' matching A becomes [A, B]. Because DefectList is ByRef, the caller's variable then
        ' points to the new list, and otherwise it keeps the original list.
        If anyDuplicates Then
            Dim reducedList As New List(Of DefectBase)
            For Each d As DefectBase In DefectList
                If Not d Is Nothing Then reducedList.Add(d)
            Next
            DefectList = reducedList
        End If
    End Sub


    <Category("Settings"), TSTestParameter(True), Description("The width in pixels of the local neighborhood region"), Browsable(False)> _
    Public Property BlockWidth() As Integer
        Get
            Return mBlockWidth
        End Get
        Set(ByVal value As Integer)
            mBlockWidth = value
        End Set
    End Property
    ''' <summary>
    ''' Shared by BlockWidth and BlockSize, so setting either one changes the other.
    ''' </summary>
    Private mBlockWidth As Integer
    <Category("Settings"), TSTestParameter(True), Description("The height in pixels of the local neighborhood region"), Browsable(False)> _
    Public Property BlockHeight() As Integer
        Get
            Return mBlockHeight
        End Get
        Set(ByVal value As Integer)
            mBlockHeight = value
        End Set
    End Property
    Private mBlockHeight As Integer

    ''' <summary>
    ''' The grid-visible form of the hidden BlockWidth and BlockHeight. Setting it writes both
    ''' backing fields at once.
    ''' </summary>
    <Category("Settings"), TSTestParameter(True), Description("The size in pixels of the local neighborhood region"), Browsable(True)> _
    Public Property BlockSize() As System.Drawing.Size
        Get
            Return New System.Drawing.Size(mBlockWidth, mBlockHeight)
        End Get
        Set(ByVal value As System.Drawing.Size)
            mBlockWidth = value.Width
            mBlockHeight = value.Height
        End Set
    End Property

    <Category("Settings"), TSTestParameter(True), Description("Search for dark or bright defects, or both"), Browsable(True)> _
    Public Property Mode() As PixelDefectMode
        Get
            Return mMode
        End Get
        Set(ByVal value As PixelDefectMode)
            mMode = value
        End Set
    End Property
    Private mMode As PixelDefectMode

    <Category("Thresholds"), TSTestParameter(True), Description("Percent threshold difference in the local neighborhood defining a defect"), Browsable(True)> _
    Public Property Threshold() As Single
        Get
            Return mThreshold
        End Get
        Set(ByVal value As Single)
            mThreshold = value
        End Set
    End Property
    Private mThreshold As Single

    <Category("Thresholds"), TSTestParameter(True), Description("Percent threshold difference to apply near image edges"), Browsable(True)> _
    Public Property EdgeThreshold() As Single
        Get
            Return mEdgeThreshold
        End Get
        Set(ByVal value As Single)
            mEdgeThreshold = value
        End Set
    End Property
    Private mEdgeThreshold As Single

    <Category("Settings"), TSTestParameter(True), Description("The distance in CCD pixels to the image edge within which to ignore defects if IgnoreDefectsNearEdge is True"), Browsable(True)> _
    Public Property EdgeDistance() As Integer
        Get
            Return mEdgeDistance
        End Get
        Set(ByVal value As Integer)
            mEdgeDistance = value
        End Set
    End Property
    Private mEdgeDistance As Integer

    <Category("Settings"), TSTestParameter(True), Description("The distance from the image corners (in CCD pixels) where pixel defects will be ignored."), Browsable(False)> _
    Public Property CornerMargin() As Integer
        Get
            Return mCornerMargin
        End Get
        Set(ByVal value As Integer)
            mCornerMargin = value
        End Set
    End Property
    Private mCornerMargin As Integer

    <Category("Settings"), TSTestParameter(True), Description("Ignore defects near the the edge of the image"), Browsable(True)> _
    Public Property IgnoreDefectsNearEdge() As Boolean
        Get
            Return mIgnoreDefectsNearEdge
        End Get
        Set(ByVal value As Boolean)
            mIgnoreDefectsNearEdge = value
        End Set
    End Property
    Private mIgnoreDefectsNearEdge As Boolean

    <Category("Settings"), TSTestParameter(True), Description("The color of the circle to draw around dark defects"), Browsable(True)> _
    Public Property DarkColor() As System.Drawing.Color
        Get
            Return mDarkColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            mDarkColor = value
        End Set
    End Property
    Private mDarkColor As System.Drawing.Color

    <Category("Settings"), TSTestParameter(True), Description("The color of the circle to draw around bright defects"), Browsable(True)> _
    Public Property BrightColor() As System.Drawing.Color
        Get
            Return mBrightColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            mBrightColor = value
        End Set
    End Property
    Private mBrightColor As System.Drawing.Color

    <Category("Settings"), TSTestParameter(True), Description("The color of the circle to draw around dark defects in the display center."), Browsable(True)> _
    Public Property DarkColorCenter() As System.Drawing.Color
        Get
            Return mDarkColorCenter
        End Get
        Set(ByVal value As System.Drawing.Color)
            mDarkColorCenter = value
        End Set
    End Property
    Private mDarkColorCenter As System.Drawing.Color

    <Category("Settings"), TSTestParameter(True), Description("The color of the circle to draw around bright defects in the display center."), Browsable(True)> _
    Public Property BrightColorCenter() As System.Drawing.Color
        Get
            Return mBrightColorCenter
        End Get
        Set(ByVal value As System.Drawing.Color)
            mBrightColorCenter = value
        End Set
    End Property
    Private mBrightColorCenter As System.Drawing.Color

    <Category("Tristimulus"), TSTestParameter(True), Description("The tristimulus image on which to search for defects (X, Y, Z, or All)"), Browsable(True)> _
    Public Property TristimType() As TristimType
        Get
            Return mTristimType
        End Get
        Set(ByVal value As TristimType)
            mTristimType = value
        End Set
    End Property
    Private mTristimType As TristimType


    <Category("Pass/Fail Criteria"), Description("The maximum number of defects allowed (-1 for no test)"), TSTestParameter(True), Browsable(True)> _
    Public Property MaximumAllowedDefects() As Integer
        Get
            Return mMaximumAllowedDefects
        End Get
        Set(ByVal value As Integer)
            mMaximumAllowedDefects = value
        End Set
    End Property
    Private mMaximumAllowedDefects As Integer

    <Category("Pass/Fail Criteria"), Description("The maximum number of center defects allowed (-1 for no test)"), TSTestParameter(True), Browsable(True)> _
    Public Property MaxAllowedCenterDefects() As Integer
        Get
            Return mMaximumAllowedCenterDefects
        End Get
        Set(ByVal value As Integer)
            mMaximumAllowedCenterDefects = value
        End Set
    End Property
    Private mMaximumAllowedCenterDefects As Integer


    ''' <summary>
    ''' Sets the width of the center area as a percent of total image width.
    ''' </summary>
    <Category("Center Area"), Description("Sets the width of the center area as a percent of total image width."), TSTestParameter(True), Browsable(True)> _
    Public Property WidthPercent() As Integer
        Get
            Return mWidthPercent
        End Get
        Set(ByVal value As Integer)
            mWidthPercent = value
        End Set
    End Property
    ''' <summary>
    ''' Defaults to 10 percent when no stored value is loaded.
    ''' </summary>
    Private mWidthPercent As Integer = 10

    ''' <summary>
    ''' Sets the height of the center area as a percent of total image width.
    ''' </summary>
    <Category("Center Area"), Description("Sets the height of the center area as a percent of total image width."), TSTestParameter(True), Browsable(True)> _
    Public Property HeightPercent() As Integer
        Get
            Return mHeightPercent
        End Get
        Set(ByVal value As Integer)
            mHeightPercent = value
        End Set
    End Property
    ''' <summary>
    ''' Defaults to 5 percent when no stored value is loaded.
    ''' </summary>
    Private mHeightPercent As Integer = 5

    <Category("Center Area"), Description("If this is set to True, Pixel Defects will use separate pass/fail criteria for the number of pixel defects within a central rectangle, and the number outside the rectangle."), TSTestParameter(True), Browsable(True)> _
     Public Property CenterAreaPassFail() As Boolean
        Get
            Return mCenterAreaPassFail
        End Get
        Set(ByVal value As Boolean)
            mCenterAreaPassFail = value
        End Set
    End Property
    ''' <summary>
    ''' Off by default, so only the overall defect limit applies unless this is switched on.
    ''' </summary>
    Private mCenterAreaPassFail As Boolean = False

    <Category("Connect Pixels"), Description("If this is set to True, nearby pixel defects will be be merged together."), TSTestParameter(True), Browsable(True)> _
    Public Property ConnectPixels() As Boolean
        Get
            Return mConnectPixels
        End Get
        Set(ByVal value As Boolean)
            mConnectPixels = value
        End Set
    End Property
    Private mConnectPixels As Boolean

    <Category("Connect Pixels"), Description("The horizontal size of BlockSize."), TSTestParameter(True), Browsable(False)> _
    Public Property SmoothingBlockSizeWidth() As Integer
        Get
            ' These hidden width and height properties carry the stored values behind the
            ' read-only SmoothingBlockSize.
            Return mSmoothingBlockSize.Width
        End Get
        Set(ByVal value As Integer)
            ' Setting Width on the Size field changes the field itself, because it is a structure
            ' field and not a copy returned by a property.
            mSmoothingBlockSize.Width = value
        End Set
    End Property

    <Category("Connect Pixels"), Description("The vertical size of BlockSize."), TSTestParameter(True), Browsable(False)> _
    Public Property SmoothingBlockSizeHeight() As Integer
        Get
            Return mSmoothingBlockSize.Height
        End Get
        Set(ByVal value As Integer)
            mSmoothingBlockSize.Height = value
        End Set
    End Property

    ''' <summary>
    ''' Read-only in the grid; the value can only be changed through the two hidden component
    ''' properties above.
    ''' </summary>
    <Category("Connect Pixels"), Description("The size of smoothing filter used to connect nearby pixel defects (horizontal x vertical)"), TSTestParameter(True), Browsable(True)> _
    Public ReadOnly Property SmoothingBlockSize() As System.Drawing.Size
        Get
            Return New System.Drawing.Size(mSmoothingBlockSize.Width, mSmoothingBlockSize.Height)
        End Get
    End Property
    Private mSmoothingBlockSize As System.Drawing.Size

    Private mDescription As String
    Private mNotes As String

    <TSTestParameter(True)> _
    Public Overrides Property Description() As String
        Get
            Return mDescription
        End Get
        Set(ByVal value As String)
            mDescription = value
        End Set
    End Property

    <TSTestParameter(True)> _
    Public Overrides Property Notes() As String
        Get
            Return mNotes
        End Get
        Set(ByVal value As String)
            mNotes = value
        End Set
    End Property

    ''' <summary>
    ''' Ties the inherited classification key to the drop-down editor and the string converter
    ''' defined above, while storage stays in the base class.
    ''' </summary>
    <TSTestParameter(True), Browsable(True), _
Editor(GetType(UserClassificationPixelDefectEditor), GetType(UITypeEditor)), _
TypeConverter(GetType(UserClassificationExpandableObjectConverter)), _
Description("Select the user classification form")> _
    Public Overrides Property UserClassification() As String
        Get
            Return MyBase.UserClassification
        End Get
        Set(ByVal Value As String)
            MyBase.UserClassification = Value
        End Set
    End Property

    ''' <summary>
    ''' Labels whether a count or test refers to the center rectangle, the area outside it, or both.
    ''' </summary>
    Private Enum CenterOrOutside
        Center
        Outside
        Both
    End Enum

    ''' <summary>
    ''' The center rectangle's bounds, separate from the percent settings above that size the center
    ''' area.
    ''' </summary>
    Private mCenterRect As Rectangle

    ''' <summary>
    ''' Typed lists that keep dot defects and region defects apart from each other.
    ''' </summary>
    Private mROIDotDefectList As List(Of ROIDotDefect)
    Private mROIDefectList As List(Of ROIDefect)
End Class
