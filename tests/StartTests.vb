''' <summary>
''' Starts the application with no arguments, captures the visible top-level menu titles of the
''' opened LanveRel form, then checks they are File, Run, Tools and Help and that a license message
''' was recorded.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub StartMakesLanveRelTheMainFormWithItsMenus()
        Using driver As New FormDriver
            Dim menus As String() = Nothing
            Dim closer As New Timer With {.Interval = 200}
            ' Run blocks this thread, so a timer tick reads and closes the form; stopping it first
            ' avoids a second capture.
            AddHandler closer.Tick, Sub()
                                        Dim main As LanveRel = Application.OpenForms.OfType(Of LanveRel).FirstOrDefault()
                                        If main IsNot Nothing AndAlso main.Visible Then
                                            closer.Stop()
                                            ' Hidden menus are skipped and ampersands removed, so
                                            ' "&File" compares as "File".
                                            menus = main.Menu.MenuItems.Cast(Of MenuItem).Where(Function(m) m.Visible).Select(Function(m) m.Text.Replace("&", "")).ToArray()
                                            main.Close()
                                        End If
                                    End Sub
            closer.Start()
            My.MyProject.Application.Run(New String() {})
            Assert.Equal({"File", "Run", "Tools", "Help"}, menus)
            Assert.Contains(driver.Messages, Function(m) m.Contains("We cannot find license"))
        End Using
    End Sub
End Class
