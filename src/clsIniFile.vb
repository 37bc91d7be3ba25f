Imports System.Runtime.InteropServices
Imports System.Text

Class clsIniFile

    Private mNomeFile As String
    Private mSezioni As Collection

    ''' <summary>
    ''' These Declare statements have no Ansi or Unicode modifier, so they bind to the ANSI entry
    ''' points and pass one byte per character.
    ''' </summary>
    Private Declare Function GetPrivateProfileSection Lib "kernel32.dll" Alias "GetPrivateProfileSection" (ByVal lpAppName As String, ByVal lpReturnedString As IntPtr, ByVal nSize As Integer, ByVal lpFileName As String) As Short
    Private Declare Function WritePrivateProfileSection Lib "kernel32.dll" Alias "WritePrivateProfileSection" (ByVal lpAppName As String, ByVal lpString As String, ByVal lpFileName As String) As Boolean
    Private Declare Function GetPrivateProfileString Lib "kernel32.dll" Alias "GetPrivateProfileString" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As System.Text.StringBuilder, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Private Declare Function WritePrivateProfileString Lib "kernel32.dll" Alias "WritePrivateProfileString" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Boolean

    ''' <summary>
    ''' Returns False at the first key that is missing or blank; an empty collection returns True.
    ''' </summary>
    Public Function CheckINIIntegrity(ByRef collCampi As Collection, ByRef section As String) As Boolean
        For Each unCampo In collCampi
            If Trim(ReadIni(section, CStr(unCampo))) = "" Then
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Creates an empty file only when none exists, then sets NomeFile, which also loads the
    ''' section list.
    ''' </summary>
    Public Function CreateFile(ByRef sFilePath As String) As Boolean
        If IO.File.Exists(sFilePath) = False Then
            System.IO.File.CreateText(sFilePath).Close()
        End If
        If IO.File.Exists(sFilePath) Then
            Me.NomeFile = sFilePath
            Return True
        End If
        Return False
    End Function

    Private Function GetElencoSezioni() As Collection
        Dim line As String = ""
        Dim fs As IO.StreamReader = IO.File.OpenText(mNomeFile)
        Dim collElencoSezioni As New Collection
        mSezioni = New Collection

        ' Collection keys compare without case, so a section name repeated in the file, even in
        ' another case, is listed once.
        Do While fs.EndOfStream = False
            line = fs.ReadLine.Trim
            If line.StartsWith("[") AndAlso line.EndsWith("]") Then
                ' "[Rete]" becomes "Rete".
                line = line.Substring(1, line.Length - 2) 'elimino i caratteri [ e ]
                If Not collElencoSezioni.Contains(line) Then collElencoSezioni.Add(line, line)  'aggiungo alla collection
            End If
        Loop
        fs.Close()
        Return collElencoSezioni
    End Function

    Public Property NomeFile() As String
        Get
            Return mNomeFile
        End Get
        Set(ByVal value As String)
            If IO.File.Exists(value) Then
                mNomeFile = value
                mSezioni = Me.GetElencoSezioni
            Else
                mNomeFile = ""
                mSezioni = New Collection
            End If
        End Set
    End Property

    Public ReadOnly Property Sezioni() As Collection
        Get
            Return mSezioni
        End Get
    End Property

    Public ReadOnly Property NumeroSezioni() As Integer
        Get
            If mSezioni IsNot Nothing Then
                Return mSezioni.Count
            End If
            Return 0
        End Get
    End Property


    Public Function ReadIni(ByRef section As String, ByRef Key As String) As String
        Dim ret As New StringBuilder(4096)
        ' A missing key yields the empty default; values over 4095 characters come back cut,
        ' because the buffer also holds the terminator.
        GetPrivateProfileString(section, Key, "", ret, ret.Capacity, mNomeFile)
        Return ret.ToString.Trim
    End Function

    Public Function ReadIniSection(ByRef Section As String) As String
        Dim Size As Integer
        Dim MAX_BUFFER As Integer = 32767   'Microsoft suggests (@Windows\win.in) this should be the maximum size allowed on ini sections
        Dim lpReturnedString As IntPtr
        Dim i As Integer
        Dim rv As New StringBuilder(MAX_BUFFER)
        lpReturnedString = Marshal.AllocHGlobal(MAX_BUFFER)   'Prepare a buffer to receive the data

        'Function call returns number of characters copied to the buffer
        Size = GetPrivateProfileSection(Section, lpReturnedString, MAX_BUFFER, mNomeFile)

        ' Each byte is one ANSI character; entries stay separated by Chr(0), which Trim does not
        ' remove.
        If Size > 0 Then    'Size could be zero if section name was invalid 
            'Collect data from returned string
            For i = 0 To Size - 1   'Buffer has null delimitiers and double null at the end 
                rv.Append(Convert.ToChar(Marshal.ReadByte(lpReturnedString, i)))
            Next i
            Marshal.FreeHGlobal(lpReturnedString)    'Free Buffer  (this is required)
            Return rv.ToString().Trim
        End If
        Marshal.FreeHGlobal(lpReturnedString)
        Return ""
    End Function

    Public Function SectionExists(ByRef Section As String) As Boolean
        ' Compares, ignoring case, against the list cached when NomeFile was last set, so sections
        ' written since are not seen.
        For Each unaSezione In mSezioni
            If unaSezione.ToString.ToUpper = Section.ToUpper Then
                Return True
            End If
        Next
        Return False
    End Function

    Public Sub WriteIni(ByRef Section As String, ByRef Key As String, ByRef Value As String)
        'here the function WritePrivateProfileString inserts new Section/key or updates value in existing Section/key 
        WritePrivateProfileString(Section, Key, Value, mNomeFile)
    End Sub

    Public Sub WriteIniSection(ByRef Section As String, ByRef Value As String)
        ' Value replaces every key of the section and must hold key=value entries separated by
        ' Chr(0).
        WritePrivateProfileSection(Section, Value, mNomeFile)
    End Sub


End Class
