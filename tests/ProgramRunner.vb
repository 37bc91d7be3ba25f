''' <summary>
''' Runs the program in this process the way its exe does, through My.MyApplication, and keeps
''' the configuration file of the test output folder as it was before each test.
''' </summary>
Public MustInherit Class ProgramRunner
    Implements IDisposable

    Protected ReadOnly ConfigurationFile As String = ChiamaAssistenzaBrivalin.My.Application.Info.DirectoryPath & "\TightVNC\CentroTariffazione.ini"
    Private ReadOnly m_sample As String = IO.File.ReadAllText(ConfigurationFile)

    Protected Sub WriteConfiguration(ByVal text As String)
        IO.File.WriteAllText(ConfigurationFile, text)
    End Sub

    ''' <summary>
    ''' Starts the program and hands every open form to onTick each 250 ms until the program
    ''' ends, with the text it shows when it is a message box. Returns False when the program
    ''' had to be ended after 15 s.
    ''' </summary>
    Protected Function RunProgram(ByVal onTick As Action(Of Form, String)) As Boolean
        Dim app As New ChiamaAssistenzaBrivalin.My.MyApplication
        Dim started As Date = Now
        Dim endedInTime As Boolean = True
        Dim timer As New Timer With {.Interval = 250}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).Where(Function(o) Not o.IsDisposed).ToList()
                                       Dim text = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                       onTick(f, If(text Is Nothing, Nothing, CStr(text.GetValue(f))))
                                   Next
                                   If (Now - started).TotalSeconds > 15 Then
                                       endedInTime = False
                                       Application.Exit()
                                   End If
                               End Sub
        timer.Start()
        Try
            app.Run(New String() {})
        Finally
            timer.Dispose()
        End Try
        Return endedInTime
    End Function

    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        WriteConfiguration(m_sample)
    End Sub

End Class
