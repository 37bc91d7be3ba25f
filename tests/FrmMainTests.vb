Imports ChiamaAssistenzaBrivalin

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Every test starts from the sample configuration in the output folder, which
''' ProgramRunner.Dispose writes back afterwards. The assembly attribute runs the tests one at a
''' time because they all share that file and the process-wide Application.
''' </summary>
Public Class FrmMainTests
    Inherits ProgramRunner

    ''' <summary>
    ''' ToString turns combo and list items into their displayed text, so items of any type can be
    ''' compared with string arrays.
    ''' </summary>
    Private Shared Function Texts(ByVal items As IEnumerable) As String()
        Return items.Cast(Of Object).Select(Function(o) o.ToString()).ToArray()
    End Function

    <Fact>
    Public Sub StartShowsSplashThenWindowFilledFromSampleAndEsciEndsIt()
        Dim splash As String = Nothing, lines As String() = Nothing, operators As String() = Nothing
        Assert.True(RunProgram(Sub(f, message)
                       If TypeOf f Is SplashScreen1 AndAlso f.Visible Then
                           With CType(f, SplashScreen1)
                               splash = String.Join("|", .Version.Text, .lblFasi.Text, .PictureBox1.Image IsNot Nothing)
                           End With
                       ElseIf TypeOf f Is frmMain AndAlso splash IsNot Nothing AndAlso lines Is Nothing Then
                           With CType(f, frmMain)
                               lines = Texts(.cboLinea.Items)
                               operators = Texts(.lstOperatori.Items)
                               .btnEsci.PerformClick()
                           End With
                       End If
                   End Sub))
        Assert.Equal("Version 1.0.0.0|Caricamento in corso ...|True", splash)
        Assert.Equal("Copyright Brivalin Informatica", New ApplicationServices.AssemblyInfo(GetType(frmMain).Assembly).Copyright)
        Assert.Equal({"Connessione internet N. 1", "Connessione internet N. 2"}, lines)
        Assert.Equal({"Assistenza tecnica", "Operatore 2"}, operators)
    End Sub

    <Fact>
    Public Sub InternetLinesStopAtFirstMissingKeyAndFirstIsSelected()
        ' The upper-case section name, the padded ip1 and the gap at ip3 check case-insensitive
        ' lookup, trimming, and that ip4 is never reached.
        WriteConfiguration("[IP]" & vbLf & "ip1 = 10.0.0.1 " & vbLf & "ip2=10.0.0.2" & vbLf & "ip4=10.0.0.4" & vbLf)
        ' The form is built and shown directly, without RunProgram, so its loading runs on Show.
        Using f As New frmMain
            f.Show()
            Assert.Equal({"Connessione internet N. 1", "Connessione internet N. 2"}, Texts(f.cboLinea.Items))
            Assert.Equal(0, f.cboLinea.SelectedIndex)
            Assert.Equal("10.0.0.1", f.cboLinea.SelectedItem.IpAddress)
        End Using
    End Sub

    <Fact>
    Public Sub OperatorsNamedByDescrOrNumberUntilFirstMissingSection()
        ' The empty [ip] gives no lines. The blank descr of op2 falls back to "Operatore 2". The
        ' missing op3 stops the list before Luigi.
        WriteConfiguration("[ip]" & vbLf & "[op1]" & vbLf & "descr=Mario" & vbLf & "porta=5500" & vbLf & "[op2]" & vbLf & "descr=" & vbLf & "host=srv" & vbLf & "[op4]" & vbLf & "descr=Luigi" & vbLf)
        Using f As New frmMain
            f.Show()
            Assert.Equal(0, f.cboLinea.Items.Count)
            Assert.Equal({"Mario", "Operatore 2"}, Texts(f.lstOperatori.Items))
        End Using
    End Sub

    <Fact>
    Public Sub EscapeClosesTheWindowAndEndsTheProgram()
        Dim pressed As Boolean
        Assert.True(RunProgram(Sub(f, message)
                       If TypeOf f Is frmMain AndAlso Not pressed Then
                           pressed = True
                           ' &H100 is WM_KEYDOWN; PreProcessMessage sends Escape through the
                           ' form's key preprocessing as if it were pressed.
                           Dim keyDown = System.Windows.Forms.Message.Create(f.Handle, &H100, New IntPtr(Keys.Escape), IntPtr.Zero)
                           f.PreProcessMessage(keyDown)
                       End If
                   End Sub))
        Assert.True(pressed)
    End Sub

    <Fact>
    Public Sub MissingConfigurationShowsMessageThenEnds()
        ' Removing the file is undone by Dispose, which rewrites the sample.
        IO.File.Delete(ConfigurationFile)
        Dim shown As String = Nothing
        Assert.True(RunProgram(Sub(f, message)
                       If message IsNot Nothing Then
                           shown = message
                           f.Close()
                       End If
                   End Sub))
        Assert.Equal("Impossibile trovare il file di configurazione '" & ConfigurationFile & "'", shown)
    End Sub

    <Fact>
    Public Sub MissingIpSectionClosesTheWindowWithoutMessage()
        WriteConfiguration("[op1]" & vbLf & "descr=Mario" & vbLf)
        Dim shown As String = Nothing
        ' Only a message box closes the form here, so a True result with no message means the
        ' program ended by itself.
        Assert.True(RunProgram(Sub(f, message) If message IsNot Nothing Then shown = message : f.Close()))
        Assert.Null(shown)
    End Sub

End Class
