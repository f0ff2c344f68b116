''' <summary>
''' The Pixel Defects settings as the engine's property grid sees them.
''' </summary>
Public Class PixelDefectsSettingsTests

    ''' <summary>
    ''' Runs under xUnit. The grid is stood in for by TypeDescriptor, so each check reads the same
    ''' metadata a PropertyGrid would use for its categories, descriptions, read-only state and
    ''' values.
    ''' </summary>
    <Fact()> _
    Public Sub GridShowsTheSettingsByCategoryWithTheirDefaults()
        Dim test As New PixelDefects()
        ' The BrowsableAttribute.Yes filter keeps only the properties the grid lists. The
        ' collection's name indexer then returns Nothing for each hidden per-axis setting.
        Dim shown As PropertyDescriptorCollection = TypeDescriptor.GetProperties(test, New Attribute() {BrowsableAttribute.Yes})

        For Each hidden As String In New String() {"BlockWidth", "BlockHeight", "CornerMargin", "SmoothingBlockSizeWidth", "SmoothingBlockSizeHeight"}
            Assert.Null(shown(hidden))
        Next
        Assert.Equal("Settings", shown("BlockSize").Category)
        Assert.Equal("Search for dark or bright defects, or both", shown("Mode").Description)
        Assert.Equal("Thresholds", shown("EdgeThreshold").Category)
        Assert.Equal("Tristimulus", shown("TristimType").Category)
        Assert.Equal("Pass/Fail Criteria", shown("MaxAllowedCenterDefects").Category)
        Assert.Equal("Connect Pixels", shown("SmoothingBlockSize").Category)
        ' SmoothingBlockSize is shown but read-only, so it can only change through its two hidden
        ' parts.
        Assert.True(shown("SmoothingBlockSize").IsReadOnly)
        Assert.Equal("Center Area", shown("WidthPercent").Category)
        Assert.Equal(10, shown("WidthPercent").GetValue(test))
        Assert.Equal(5, shown("HeightPercent").GetValue(test))
        Assert.Equal(False, shown("CenterAreaPassFail").GetValue(test))
    End Sub

    <Fact()> _
    Public Sub BlockSizesShareTheirValuesWithTheHiddenSettings()
        Dim test As New PixelDefects()
        ' Without a filter, GetProperties also returns the hidden settings, so this test can set
        ' and read them directly.
        Dim all As PropertyDescriptorCollection = TypeDescriptor.GetProperties(test)

        ' Size(7, 9) written through BlockSize must read back as BlockWidth 7 and BlockHeight 9.
        ' Writing BlockWidth 3 then gives Size(3, 9), so both views must share one store in both
        ' directions.
        all("BlockSize").SetValue(test, New Size(7, 9))
        Assert.Equal(7, all("BlockWidth").GetValue(test))
        Assert.Equal(9, all("BlockHeight").GetValue(test))
        all("BlockWidth").SetValue(test, 3)
        Assert.Equal(New Size(3, 9), all("BlockSize").GetValue(test))

        all("SmoothingBlockSizeWidth").SetValue(test, 4)
        all("SmoothingBlockSizeHeight").SetValue(test, 6)
        Assert.Equal(New Size(4, 6), all("SmoothingBlockSize").GetValue(test))
    End Sub

End Class
