Imports btLMClient

''' <summary>
''' The INI and debug helpers of btLMClient's mdlLMC, through btINIhelper and btLogging.
''' </summary>
Public Class LMClientHelpersTests

    <Fact>
    Public Sub PutKeyInSYSDirect_WritesValuesThatSucheKeyInSYSDirectAndSucheKeyInSYSReadBack()
        ' The file is deleted so PutKeyInSYSDirect has to create it.
        Dim ini As String = Path.GetTempFileName()
        File.Delete(ini)
        mdlLMC.PutKeyInSYSDirect("Licence", "ExecLimit", "999", ini)
        mdlLMC.PutKeyInSYSDirect("Licence", "Key", "", ini)
        ' Writing ExecLimit again replaces its value in place instead of adding a line, which is
        ' why the file ends with three lines: the section, ExecLimit and Key.
        mdlLMC.PutKeyInSYSDirect("Licence", "ExecLimit", "5", ini)

        ' The answer lands in values(1), not values(0), so the array needs at least two slots.
        Dim values(LICGEN1.MaxNoOfAttr) As String
        mdlLMC.SucheKeyInSYSDirect("Licence", "ExecLimit", values, ini)
        Assert.Equal("5", values(1))
        ' Each lookup overwrites values(1): a missing key answers an empty string, while a missing
        ' section answers the marker text instead.
        mdlLMC.SucheKeyInSYSDirect("Licence", "Missing", values, ini)
        Assert.Equal("", values(1))
        mdlLMC.SucheKeyInSYSDirect("Other", "ExecLimit", values, ini)
        Assert.Equal("<Section not found!>", values(1))
        Assert.Equal(3, File.ReadAllLines(ini).Length)

        ' A list KName1, KName2, … is read up to its end.
        mdlLMC.PutKeyInSYSDirect("Tables", "Table1", "orders", ini)
        mdlLMC.PutKeyInSYSDirect("Tables", "Table2", "2nd", ini)
        ' SucheKeyInSYS reads Table1, Table2 and so on into values(1), values(2) and onward and
        ' stops at the first missing number, leaving values(3) empty here.
        mdlLMC.SucheKeyInSYS("Tables", "Table", values, ini)
        Assert.Equal({"orders", "2nd", ""}, values.Skip(1).Take(3))
    End Sub

    <Fact>
    Public Sub StoreDebugInfo_WritesOnlyWhenDebugOutputIsOn_AndLeavesOutBlankInfoLines()
        ' As with the INI above, only the path is kept, so File.Exists shows whether anything was
        ' written.
        Dim log As String = Path.GetTempFileName()
        File.Delete(log)
        LICGEN1.DebugOutputFile = log
        Try
            LICGEN1.DebugOutputOn = False
            mdlLMC.StoreDebugInfo("nothing")
            Assert.False(File.Exists(log))

            LICGEN1.DebugOutputOn = True
            ' The blank second info line is left out, yet numbering keeps its position: the third
            ' argument prints as Infozeile 3, and the file holds five lines in all, of which four
            ' are checked.
            mdlLMC.StoreDebugInfo("Sub: GenLicence", "first", "  ", "third")
            Dim lines() As String = File.ReadAllLines(log)
            Assert.Equal(5, lines.Length)
            Assert.StartsWith("======================== Start Debug Output", lines(0))
            Assert.Equal("Sub: GenLicence", lines(1))
            Assert.Equal("Infozeile 1: first", lines(2))
            Assert.Equal("Infozeile 3: third", lines(3))

            ' A debug file in a missing folder: each line's failure is shown once (the timer ends
            ' the output should the failures go on).
            LICGEN1.DebugOutputFile = Path.Combine(log & ".missing", "debug.txt")
            ' A Windows Forms timer ticks only while messages are pumped, as they are while a
            ' message box waits, so the tick can switch output off between failing writes.
            Dim stopper As New Timer With {.Interval = 5000}
            AddHandler stopper.Tick, Sub() LICGEN1.DebugOutputOn = False
            stopper.Start()
            Dim boxes As List(Of String) = MessageBoxesOf(Sub() mdlLMC.StoreDebugInfo("Sub: GenLicence"))
            stopper.Stop()
            ' Three boxes come out of the one call, each naming the missing folder.
            Assert.Equal(3, boxes.Count)
            Assert.All(boxes, Sub(text) Assert.Contains(".missing", text))
        Finally
            ' DebugOutputOn is shared state, so it is switched off again even when an assertion
            ' fails, and later tests write no debug file.
            LICGEN1.DebugOutputOn = False
        End Try
    End Sub

End Class
