Imports System.Net
Imports System.Net.Sockets
Imports ChiamaAssistenzaBrivalin

''' <summary>
''' A double-click on an operator, with the tvnserver stand-in in the test output's TightVNC folder
''' and a viewer listening on 127.0.0.1.
''' </summary>
Public Class CallOperatorTests
    Inherits ProgramRunner

    Private ReadOnly m_viewer As New TcpListener(IPAddress.Loopback, 0)
    Private ReadOnly m_porta As Integer

    Public Sub New()
        m_viewer.Start()
        m_porta = CType(m_viewer.LocalEndpoint, IPEndPoint).Port
        WriteConfiguration("[ip]" & vbLf & "ip1=127.0.0.2" & vbLf & "ip2=127.0.0.1" & vbLf &
                           "[op1]" & vbLf & "descr=Linea" & vbLf & "porta=" & m_porta & vbLf &
                           "[op2]" & vbLf & "descr=Host" & vbLf & "host=127.0.0.1" & vbLf & "porta=" & m_porta & vbLf)
    End Sub

    ''' <summary>
    ''' Double-clicks the operator at operatore (none when -1) with the line at linea selected in
    ''' the started program, then returns what the viewer receives within 3 s, or Nothing.
    ''' </summary>
    Private Function DoubleClick(ByVal linea As Integer, ByVal operatore As Integer) As String
        Dim received As String = Nothing, shown As String = Nothing, clicked As Boolean
        Assert.True(RunProgram(Sub(f, message)
                                   If message IsNot Nothing Then
                                       shown = message
                                       f.Close()
                                   ElseIf TypeOf f Is frmMain AndAlso Not clicked Then
                                       clicked = True
                                       ' Posted, so that the ticks go on while a message box is open.
                                       f.BeginInvoke(New MethodInvoker(Sub() received = CallFrom(CType(f, frmMain), linea, operatore)))
                                   End If
                               End Sub))
        Assert.Null(shown)
        Return received
    End Function

    Private Function CallFrom(ByVal f As frmMain, ByVal linea As Integer, ByVal operatore As Integer) As String
        Dim received As String = Nothing
        f.cboLinea.SelectedIndex = linea
        f.lstOperatori.SelectedIndex = operatore
        GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.lstOperatori, {EventArgs.Empty})
        Dim accept = m_viewer.AcceptTcpClientAsync()
        If accept.Wait(3000) Then
            Using client = accept.Result, reader As New IO.StreamReader(client.GetStream())
                received = reader.ReadLine()
            End Using
        End If
        f.btnEsci.PerformClick()
        Return received
    End Function

    <Fact>
    Public Sub DoubleClickConnectsToOwnHostOrSelectedLineAtPorta()
        Assert.Equal("RFB 003.008", DoubleClick(1, 0))
        Assert.Equal("RFB 003.008", DoubleClick(0, 1))
    End Sub

    <Fact>
    Public Sub NothingIsCalledWithoutOperatorOrServer()
        Assert.Null(DoubleClick(1, -1))
        Dim server As String = ChiamaAssistenzaBrivalin.My.Application.Info.DirectoryPath & "\TightVNC\tvnserver.exe"
        IO.File.Move(server, server & ".tolto")
        Try
            Assert.Null(DoubleClick(1, 0))
        Finally
            IO.File.Move(server & ".tolto", server)
        End Try
    End Sub

    Public Overrides Sub Dispose()
        m_viewer.Stop()
        MyBase.Dispose()
    End Sub

End Class
