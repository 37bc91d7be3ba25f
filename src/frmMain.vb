' Runs a remote-assistance launcher form that reads an INI file kept beside the executable. It
' fills a combo with internet lines and a list with operators. Double-clicking an operator builds
' a host or host:port target and runs the TightVNC server executable with a connect argument. Load
' creates the shared m_objIni first, then fills both controls, and closes the form when any step
' fails.
Option Explicit On

Public Class frmMain

    ''' <summary>
    ''' The path is fixed relative to the application directory, so the INI must sit in the TightVNC
    ''' subfolder.
    ''' </summary>
    Private m_ConfigurationFile As String = My.Application.Info.DirectoryPath & "\TightVNC\CentroTariffazione.ini"
    Private m_objIni As clsIniFile

    ''' <summary>
    ''' ToString supplies the text shown in cboLinea, and IpAddress is the fallback target when an
    ''' operator has no host of its own.
    ''' </summary>
    Private Class clsLineaIp
        Private m_nome As String
        Private m_ipAddress As String

        Public Sub New(ByVal nome As String, ByVal ipAddress As String)
            m_nome = nome
            m_ipAddress = ipAddress
        End Sub

        Public Overrides Function ToString() As String
            Return m_nome
        End Function

        ReadOnly Property IpAddress()
            Get
                Return m_ipAddress
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Host defaults to an empty string, which tells the double-click handler to use the selected
    ''' line's address instead.
    ''' </summary>
    Private Class clsOperatore
        Private m_nome As String
        Private m_porta As String
        Private m_host As String = ""

        Public Sub New(ByVal nome As String, ByVal porta As String)
            m_nome = nome
            m_porta = porta
        End Sub

        Public Overrides Function ToString() As String
            Return m_nome
        End Function

        ReadOnly Property Porta()
            Get
                Return m_porta
            End Get
        End Property

        Public Property Host() As String
            Get
                Return m_host
            End Get
            Set(ByVal value As String)
                m_host = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Must run before the other loaders because it is the only place that creates m_objIni. An
    ''' empty NomeFile after assignment is reported as the file not being found.
    ''' </summary>
    Private Function mf_LoadConfigurationIniFile() As Boolean
        m_objIni = New clsIniFile
        m_objIni.NomeFile = m_ConfigurationFile
        If m_objIni.NomeFile = "" Then
            MsgBox("Impossibile trovare il file di configurazione '" & m_ConfigurationFile & "'", MsgBoxStyle.Critical, My.Application.Info.Title)
            Return False
        Else
            Return True
        End If
    End Function

    Private Function mf_AddConnessioniInternet() As Boolean
        Dim tmp As String
        Dim settore As String = "ip"
        Dim k As Integer = 1

        Try
            cboLinea.Items.Clear()
            If m_objIni.SectionExists(settore) Then
                ' Reads keys ip1, ip2, … and stops at the first empty value, so a gap ends the
                ' list. For example, ip1 and ip2 set with ip3 empty and ip4 set gives two items.
                Do
                    tmp = m_objIni.ReadIni(settore, "ip" & k)
                    If tmp.Length > 0 Then
                        Dim ln As New clsLineaIp("Connessione internet N. " & k, tmp)
                        cboLinea.Items.Add(ln)
                        k += 1
                    Else
                        Exit Do
                    End If
                Loop While True
                If cboLinea.Items.Count > 0 Then
                    cboLinea.SelectedIndex = 0
                End If
                Return True
            Else
                ' A missing "ip" section returns False, and the Load handler then closes the form.
                Return False
            End If


        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
            Return False
        End Try

    End Function

    Private Function mf_AddOperatoriAssistenzaRemota() As Boolean
        Dim k As Integer
        Dim op As String = ""
        Dim descr As String
        Dim porta As String
        Dim host As String
        Dim oper As clsOperatore

        Try

            k = 1
            op = ""
            lstOperatori.Items.Clear()

            ' Walks sections op1, op2, … until one is missing. Unlike the ip section, having no
            ' operators still returns True and leaves an empty list.
            Do

                op = "op" & k
                If Not m_objIni.SectionExists(op) Then
                    Exit Do
                End If
                descr = m_objIni.ReadIni(op, "descr")
                If descr = "" Then
                    descr = "Operatore " & k
                End If

                porta = m_objIni.ReadIni(op, "porta")

                host = m_objIni.ReadIni(op, "host")

                oper = New clsOperatore(descr, porta)
                oper.Host = host

                lstOperatori.Items.Add(oper)

                k += 1
            Loop While True

            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
            Return False
        End Try

    End Function


    Private Sub frmMain_Load(ByVal sender As Object, _
                             ByVal e As System.EventArgs) Handles MyBase.Load
        ' AndAlso short-circuits, so the loaders run in this order and later ones are skipped
        ' after a failure.
        If Not (mf_LoadConfigurationIniFile() AndAlso _
                mf_AddConnessioniInternet() AndAlso _
                mf_AddOperatoriAssistenzaRemota()) Then
            Me.Close()
        End If
    End Sub


    Private Function mf_ChiamaAssistenzaRemotaTightVNC(host As String) As Boolean
        Dim VncServerAppName As String
        Dim serverAttivo As Boolean
        Try

            VncServerAppName = My.Application.Info.DirectoryPath & "\TightVNC\tvnserver.exe"
            serverAttivo = False

            ' When the executable is absent, nothing is launched but the function still returns
            ' True.
            If IO.File.Exists(VncServerAppName) Then

                Dim psi As New ProcessStartInfo

                psi.FileName = VncServerAppName

                Dim processes As Process() = Process.GetProcessesByName("tvnserver")
                ' With no tvnserver process, the server is started in application mode and given
                ' two seconds to come up. serverAttivo stays False, so -controlapp is used. With a
                ' process present, only a running service named tvnserver selects -controlservice.
                If processes.Length = 0 Then
                    psi.Arguments = " -run"
                    Process.Start(psi)
                    System.Threading.Thread.Sleep(2000)
                Else
                    Dim serviceController As ServiceProcess.ServiceController()
                    serviceController = ServiceProcess.ServiceController.GetServices()
                    For Each s As ServiceProcess.ServiceController In serviceController
                        If s.ServiceName.ToLower = "tvnserver" Then
                            serverAttivo = (s.Status = ServiceProcess.ServiceControllerStatus.Running)
                            Exit For
                        End If
                    Next
                End If

                ' The same psi is reused, so this overwrites the " -run" arguments set above.
                If serverAttivo Then
                    psi.Arguments = " -controlservice -connect " & host
                Else
                    psi.Arguments = " -controlapp -connect " & host
                End If

                Process.Start(psi)

            End If

            Return True

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
            Return False
        End Try
    End Function

    Private Sub lstOperatori_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lstOperatori.DoubleClick
        Dim linea As clsLineaIp = TryCast(cboLinea.SelectedItem, clsLineaIp)
        Dim operatore As clsOperatore = TryCast(lstOperatori.SelectedItem, clsOperatore)
        Dim host As String = ""

        If operatore Is Nothing Then Exit Sub

        If operatore.Host > "" Then
            host = operatore.Host & IIf(operatore.Porta > "", ":" & operatore.Porta, "")
        Else
            If linea Is Nothing Then Exit Sub
            host = linea.IpAddress & IIf(operatore.Porta > "", ":" & operatore.Porta, "")
        End If

        mf_ChiamaAssistenzaRemotaTightVNC(host)

    End Sub

    Private Sub btnEsci_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEsci.Click
        Me.Close()
    End Sub

End Class
