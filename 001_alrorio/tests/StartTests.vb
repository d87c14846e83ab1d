''' <summary>
''' Runs the program's entry point with several argument lists and answers the first window each one
''' opens. "absolute" in any letter case, optionally followed by an operator number, opens frmMain
''' with ten reports and sets that operator, or 0 when none is given, while every other list gets a
''' message box.
''' </summary>
<Collection("forms")>
Public Class StartTests
    <Fact>
    Sub MainOpensTheReportSelectionForAbsolute()
        For Each run In {({"absolute", "7"}, 7.0), ({"ABSOLUTE"}, 0.0)}
            Dim reports = 0
            Answering(Sub() [Global].Main(run.Item1),
                      Sub(f)
                          reports = CType(f, frmMain).TreeView1.Nodes.Count
                          f.Close()
                      End Sub)
            Assert.Equal({10.0, run.Item2}, {reports, Parametri.IdOperatore})
        Next
    End Sub

    <Fact>
    Sub MainRefusesAnyOtherArguments()
        For Each args In {New String() {}, New String() {"other"}, New String() {"absolute", "7", "x"}}
            Dim seen As New List(Of String)
            Answering(Sub() [Global].Main(args), Read(seen, "OK"))
            ' Mono draws the message itself; what shows is a message box that only offers OK.
            Assert.Equal("alrorio: OK", seen.Single())
        Next
    End Sub
End Class
