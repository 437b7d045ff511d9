Imports System.Net
Imports System.Net.Sockets

Public Class AITests

    ''' <summary>
    ''' Binds a listener to port 0 on the loopback address so the operating system picks an unused
    ''' port, reads which port it got, and releases it for the caller.
    ''' </summary>
    Private Shared Function FreePort() As Integer
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        FreePort = DirectCast(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
    End Function

    ''' <summary>Runs the test with the chat stand-in (stubs/ChatServer) listening and the program pointed at it.</summary>
    Private Shared Sub WithChatServer(test As Action)
        Dim port = FreePort()
        Dim exe = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ChatServer.exe")
        ' Starts ChatServer.exe from the test output folder under mono, with the port as its only
        ' argument. The quotes keep a path with spaces as one argument, and standard output is
        ' redirected so the next step can read it.
        Using server = Process.Start(New ProcessStartInfo("mono", $"""{exe}"" {port}") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Try
                ' Blocks until the server writes its first line, so the program is pointed at the
                ' port only after the server has said something; the text of that line is not
                ' checked.
                server.StandardOutput.ReadLine()
                ' The base URL is set for the whole test process and is not restored afterwards,
                ' so a later test sees this port unless it sets its own.
                Environment.SetEnvironmentVariable("OPENAI_BASE_URL", $"http://127.0.0.1:{port}/v1")
                test()
            Finally
                ' This runs whether the test passes or throws, so the server process does not
                ' outlive its test.
                server.Kill()
            End Try
        End Using
    End Sub

    ''' <summary>Gives the first unit operation's equipment 1 ton/hr, 1,500 kW and a 50,000 cost, and selects it.</summary>
    Private Shared Sub SelectFirstBlock(f As Form1, d As frmAnalyzeEquipment)
        ' The figures are written to the block's UnitProps before index 0 is picked in the combo
        ' box, so they are in place when the dialog shows that block.
        Dim unit = DirectCast(f.blocks(1).Tag, UnitProps)
        unit.EquipmentThroughput = 1 : unit.EquipmentEnergy = 1500 : unit.EquipmentCost = 50000
        d.cboBlocks.SelectedIndex = 0
    End Sub

    <Fact>
    Public Sub AIAnalyticsShowsTheSummaryOfTheComparisonTable()
        WithChatServer(Sub() Ui.Run(Sub()
                                        Dim f = StartMain()
                                        Dim answer As String = Nothing, lowest As Double
                                        WithEquipmentComparison(f, Sub(d)
                                                                       SelectFirstBlock(f, d)
                                                                       d.ToolStripCalc.PerformClick()
                                                                       ' The smallest value in column 9 over all rows must
                                                                       ' appear in the answer after "Running Expenses ($):
                                                                       ' ". It is formatted with thousands separators and
                                                                       ' no decimals, so 12345.6 would read 12,346.
                                                                       lowest = d.dgvSensitivity.Rows.Cast(Of DataGridViewRow)().Min(Function(r) CDbl(r.Cells(9).Value))
                                                                       d.ToolStripAIAnalytics.PerformClick()
                                                                       ' Single fails the test unless the click left
                                                                       ' exactly one insights window open.
                                                                       Dim ai = Application.OpenForms.OfType(Of frmAIInsights)().Single()
                                                                       ' The reply comes in while the windows keep running,
                                                                       ' so they are pumped for up to 30 seconds until the
                                                                       ' answer begins as the summary does.
                                                                       PumpUntil(Function() ai.txtAnswer.Text.StartsWith("The table"))
                                                                       answer = ai.txtAnswer.Text
                                                                       d.ToolStripCloseNoSave.PerformClick()
                                                                   End Sub)
                                        ' These checks run after the comparison dialog has closed,
                                        ' on the text captured inside it.
                                        Assert.StartsWith("The table has 9 rows and 17 columns.", answer)
                                        Assert.Contains($"Running Expenses ($): {lowest:#,0}", answer)
                                    End Sub))
    End Sub

    <Fact>
    Public Sub AISuggestFillsAlt2To4WithTheReviewedAlternatives()
        WithChatServer(Sub() Ui.Run(Sub()
                                        Dim f = StartMain()
                                        Dim filled As String() = Nothing
                                        WithEquipmentComparison(f, Sub(d)
                                                                       SelectFirstBlock(f, d)
                                                                       ' The review dialog's answer is set up before the
                                                                       ' click that opens it. Rows 0, 1 and 2 are assigned
                                                                       ' to Alt 2, 3 and 4 (i + 2), then Apply is found by
                                                                       ' its text among the panels' buttons and pressed.
                                                                       Answer(Of frmAIAlternativesReview)(
                                                                           Sub(r)
                                                                               Dim grid = r.Controls.OfType(Of DataGridView)().Single()
                                                                               For i = 0 To 2
                                                                                   DirectCast(grid.Rows(i).DataBoundItem, ReviewRow).AssignTo = i + 2
                                                                               Next
                                                                               r.Controls.OfType(Of Panel)().SelectMany(Function(p) p.Controls.OfType(Of Button)()).Single(Function(b) b.Text = "Apply").PerformClick()
                                                                           End Sub)
                                                                       d.ToolStripAISuggest.PerformClick()
                                                                       ' The boxes are filled only after the reply arrives,
                                                                       ' so the windows are pumped until Alt 4's capacity
                                                                       ' box has text.
                                                                       PumpUntil(Function() d.txtCapacity4.Text <> "")
                                                                       filled = {d.txtCapacity2.Text, d.txtCapacity3.Text, d.txtCapacity4.Text, d.txtCost2.Text, d.txtCost4.Text, d.txtEnergy4.Text}
                                                                       d.ToolStripCloseNoSave.PerformClick()
                                                                   End Sub)
                                        ' Against the block's 1 ton/hr, 50,000 cost and 1,500 kW,
                                        ' the capacities are 0.5, 1 and 2. Alt 2's cost is half
                                        ' (25,000), and Alt 4's cost and energy are double
                                        ' (100,000 and 3,000).
                                        Assert.Equal({"0.5", "1", "2", "25000", "100000", "3000"}, filled)
                                    End Sub))
    End Sub

    <Fact>
    Public Sub AISuggestWithoutTheServerShowsTheErrorAndLeavesTheAlternatives()
        ' A fresh free port with no server behind it, so the request cannot connect;
        ' WithChatServer is not used here.
        Environment.SetEnvironmentVariable("OPENAI_BASE_URL", $"http://127.0.0.1:{FreePort()}/v1")
        Ui.Run(Sub()
                   Dim f = StartMain()
                   Dim answer As String = Nothing, makes As String() = Nothing
                   WithEquipmentComparison(f, Sub(d)
                                                  SelectFirstBlock(f, d)
                                                  ' Alt 2 gets a make first, so the test can show that
                                                  ' a failed suggestion keeps existing text and leaves
                                                  ' Alt 3 and Alt 4 empty.
                                                  d.txtMake2.Text = "Kept"
                                                  d.ToolStripAISuggest.PerformClick()
                                                  Dim ai = Application.OpenForms.OfType(Of frmAIInsights)().Single()
                                                  PumpUntil(Function() ai.txtAnswer.Text.StartsWith("The AI request failed"))
                                                  answer = ai.txtAnswer.Text
                                                  makes = {d.txtMake2.Text, d.txtMake3.Text, d.txtMake4.Text}
                                                  d.ToolStripCloseNoSave.PerformClick()
                                              End Sub)
                   Assert.StartsWith("The AI request failed", answer)
                   Assert.Equal({"Kept", "", ""}, makes)
               End Sub)
    End Sub
End Class
