Imports privaBex

''' <summary>
''' The rules the jobs rest on, run in the started program (its log window takes the rule errors).
''' </summary>
Partial Public Class Jobs

    <Fact>
    Public Sub Rule_DisplayTypeTakesTheFirstMatchingCriterion()
        ' Status 3 is in the list "1,3", so the first criterion wins and the type is 1.
        Dim d As New DeviceOptions With {.Criteria1 = "1,3", .Criteria2 = "10:20", .Criteria3 = "a", .Status = 3, .Value = 15}
        Assert.Equal(1, Ui(Function() GetDisplayType(d)))
        ' Status 5 misses "1,3" and "10:20". The unparseable third criterion "a" is still reported
        ' as type 3, and its error goes to the log.
        d.Status = 5
        Assert.Equal(3, Ui(Function() GetDisplayType(d)))
        Assert.True(Logged("Invalid Expression for Criteria: a"))
        ' With status-based matching off, Value 15 is tested instead and falls inside 10:20, so
        ' the type is 2.
        d.CriteriaBasedOnStatus = False
        Assert.Equal(2, Ui(Function() GetDisplayType(d)))
        ' Neither criterion now holds 15, so the result is the no-display value.
        d.Criteria2 = "16:20"
        d.Criteria3 = ""
        Assert.Equal(CInt(tenDisplayType.dtnone), Ui(Function() GetDisplayType(d)))
        ' Range ends are inclusive. A reversed range, a malformed part anywhere in the list, or an
        ' empty expression matches nothing, even when the number is listed.
        Assert.True(Matched(20, "10:20", d))
        Assert.False(Matched(5, "9:1", d))
        Assert.False(Matched(5, "1:2:3,5", d))
        Assert.False(Matched(5, "", d))
    End Sub

    <Fact>
    Public Sub Rule_DisplayLineFillsThePlaceholders()
        ' In the format, %v00 divides Value by 100 (2150 gives 21.5), %v is the raw value, and %V
        ' looks the value up in Values ("Cosy"). The spaces between placeholders come out as
        ' &nbsp;.
        Dim d As New DeviceOptions With {.Referencenumber = 42, .Name = "Lamp", .Location = "Hall", .Location2 = "Up", .Status = 4, .Value = 2150,
            .CapiStatus = "Dim 21%", .CapiImage = "/images/dim.gif", .DeviceString = "<b>Warm</b><img src='/a.gif'>",
            .Format1 = "%N %L2 %L %s %S %v00 %v %V %t %T %i1 %i0"}
        d.Values.Add("2150", "Cosy")
        Dim line = Ui(Function()
                          DeviceTable.Add(42, d)
                          ' Alert level 3 on the device gives the yellow-on-dark-red style checked
                          ' below.
                          Alerts(42) = 3
                          ' Format 4 has no template here, so it renders the error text.
                          Return BuildDisplayLine(42, 1) & BuildDisplayLine(42, 4)
                      End Function)
        Assert.StartsWith("<SPAN id='dev000042' class='devlist' style='color:#ffff00; background-color:#990000; height:16px;", line)
        Assert.Contains(">Lamp&nbsp;Up&nbsp;Hall&nbsp;4&nbsp;Dim&nbsp;" & (21.5).ToString & "&nbsp;2150&nbsp;Cosy&nbsp;Dim 21%&nbsp;Warm&nbsp; <img src='http://localhost/a.gif'>&nbsp;<img alt='' height='16'  src='http://localhost/images/dim.gif'></SPAN>", line)
        Assert.Contains(">Error,&nbsp;Fmt=4</SPAN>", line)
        ' Status 18 gives no text for %S, which shows as "????".
        d.Status = 18
        d.Format1 = "%S"
        Assert.Contains(">????</SPAN>", Ui(Function() BuildDisplayLine(42, 1)))
        ' The table and the alerts are shared, so the test device is removed for the tests that
        ' follow.
        Ui(Sub()
               DeviceTable.Remove(42)
               Alerts.Remove(42)
           End Sub)
    End Sub

    <Fact>
    Public Sub Rule_DeviceStringsGiveTextAndServerImages()
        Assert.Equal("On", ExtractTextFromDeviceString("<b>On</b>"))
        ' A missing device string gives the placeholder text, not an error.
        Assert.Equal("?????", ExtractTextFromDeviceString(Nothing))
        ' Only a relative src is given the base. An absolute URL is left alone, and a missing
        ' entry becomes an empty string.
        Assert.Equal("<img src='http://h/img/on.gif'>", ReplaceParamToBase("<img src='/img/on.gif'>", "src", "http://h"))
        Assert.Equal("<img src=""http://x/y.gif"">", ReplaceParamToBase("<img src=""http://x/y.gif"">", "src", "http://h"))
        Assert.Equal({"a.gif", ""}, ExtractUrlFromImageHtml({"<img src='a.gif'>", Nothing}))
    End Sub

    <Fact>
    Public Sub Rule_ShortOptionRecordsArePaddedWithDefaults()
        ' Records under five fields come back unchanged. Five fields are padded with defaults to
        ' fifteen.
        Assert.Equal(4, BuildOptionsArray("1^1^A^B").Length)
        Assert.Equal({"7", "1", "A", "B", "N", "1", "2", "", "4,5", "%N: %i0%t", "%N: %i0%t", "%N: %i0%t", "0", "30000", "1"}, BuildOptionsArray("7^1^A^B^N"))
    End Sub

    <Fact>
    Public Sub Rule_SavingRenumbersClashingSortPositions()
        Dim saved = Ui(Function()
                           ' Positions 1 and 2 go first, then the tied 5s in table order, then 6.
                           ' They are renumbered 1 to 5, and field 13 holds the new position.
                           Dim positions = {5, 5, 6, 1, 2}
                           For i = 0 To 4
                               DeviceTable.Values(i).SortPosition = positions(i)
                           Next
                           SaveDeviceOptions()
                           Return Settings.SavedDeviceTable.Cast(Of String).Select(Function(r) r.Split("^"c)).ToArray
                       End Function)
        Assert.Equal({"4", "6", "1", "2", "3"}, saved.Select(Function(r) r(0)).ToArray)
        Assert.Equal({"1", "2", "3", "4", "5"}, saved.Select(Function(r) r(13)).ToArray)
    End Sub

    <Fact>
    Public Sub Rule_LogSearchSetsNeedAllTheirTerms()
        ' Every term in a set must appear, ignoring case. A set with every term empty matches no
        ' record.
        Settings.LogSearch3(0) = "door"
        Settings.LogSearch3(1) = "FRONT"
        Assert.True(LogRecordMatches("Front door opened"))
        Assert.False(LogRecordMatches("Back door opened"))
        Settings.LogSearch3(0) = ""
        Settings.LogSearch3(1) = ""
        Assert.False(LogRecordMatches("Front door opened"))
    End Sub

    <Fact>
    Public Sub Rule_SavedOptionsAreLaidOverTheKnownDevices()
        Ui(Sub()
               ' Field 1 of a location record is its flag, so "0" makes Outside false.
               Settings.SavedLocations.Add("Outside^0")
               Settings.SavedDeviceTable.Add("3^0^X^Y^Z^0^7^8^9^F1^F2^F3^0^1^0")
               Settings.SavedDeviceTable.Add("77^1^Gone^^Gone")
               ' Device 3 keeps its known name "Porch Light" but takes fields 6 and 11 from the
               ' record. Record 77 names no known device and is dropped.
               GetDeviceOptions(False)
               PopulateLocations()
           End Sub)
        Dim porch = Ui(Function() DeviceTable(3))
        Assert.False(Locations("Outside"))
        Assert.Equal({"Porch Light", "7", "F3"}, {porch.Name, porch.Criteria1, porch.Format3})
        Assert.False(porch.Selected OrElse porch.CriteriaBasedOnStatus OrElse porch.SmallImages)
        Assert.False(DeviceTable.ContainsKey(77))
        ' The location flag and the options are saved back so later tests start from the same
        ' settings.
        Ui(Sub()
               Locations("Outside") = True
               SaveLocations()
               SaveDeviceOptions()
           End Sub)
    End Sub
End Class
