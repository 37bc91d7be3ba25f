Imports ChiamaAssistenzaBrivalin

''' <summary>
''' clsIniFile through the kernel32 stand-in, on a file of its own in a temporary folder.
''' </summary>
Public Class ClsIniFileTests
    Implements IDisposable

    Private ReadOnly m_folder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
    ''' <summary>
    ''' Each test instance gets its own random folder under the temp path, because xUnit builds a
    ''' new instance for every test; Dispose deletes the folder recursively.
    ''' </summary>
    Private ReadOnly m_file As String = IO.Path.Combine(m_folder, "prova.ini")
    Private ReadOnly m_ini As New clsIniFile

    Public Sub New()
        IO.Directory.CreateDirectory(m_folder)
        ' The spaces around " Nome = Ufficio ", the blank value of "vuota=" and the empty line
        ' before [op1] are the inputs for the trimming and integrity tests below.
        IO.File.WriteAllText(m_file, "[Rete]" & vbCrLf & " Nome = Ufficio " & vbCrLf & "vuota=" & vbCrLf & vbCrLf & "[op1]" & vbCrLf & "descr=Mario" & vbCrLf & "porta=5500" & vbCrLf)
        m_ini.NomeFile = m_file
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        IO.Directory.Delete(m_folder, True)
    End Sub

    <Fact>
    Public Sub ReadIniMatchesWithoutCaseAndTrims()
        ' The section and key are given in a case different from the file's, and the value comes
        ' back without the spaces that surround it in the file.
        Assert.Equal("Ufficio", m_ini.ReadIni("RETE", "nome"))
        ' A missing key and a missing section both give an empty string, not an error.
        Assert.Equal("", m_ini.ReadIni("Rete", "manca"))
        Assert.Equal("", m_ini.ReadIni("manca", "Nome"))
    End Sub

    <Fact>
    Public Sub ReadIniSectionGivesEntriesSeparatedByNul()
        ' The entries come in file order, each ending in Chr(0), so the string ends with one as
        ' well.
        Assert.Equal("descr=Mario" & Chr(0) & "porta=5500" & Chr(0), m_ini.ReadIniSection("OP1"))
        Assert.Equal("", m_ini.ReadIniSection("manca"))
    End Sub

    <Fact>
    Public Sub WriteIniReplacesOrAddsKeyAndSection()
        m_ini.WriteIni("rete", "NOME", "Casa")
        m_ini.WriteIni("Rete", "nuova", "1")
        m_ini.WriteIni("op2", "host", "srv")
        Assert.Equal("Casa", m_ini.ReadIni("Rete", "Nome"))
        Assert.Equal("1", m_ini.ReadIni("Rete", "nuova"))
        Assert.Equal("Mario", m_ini.ReadIni("op1", "descr"))
        Assert.Equal("srv", m_ini.ReadIni("op2", "host"))
        ' Counting the lines shows that "Nome" was rewritten in place and not appended a second
        ' time; Trim and ToLower make the check ignore the spacing and case of the written line.
        Assert.Equal(1, IO.File.ReadAllLines(m_file).Count(Function(l) l.Trim().ToLower() = "nome=casa"))
    End Sub

    ''' <summary>
    ''' Mono hands native code a string only up to its first Chr(0), so one entry is written.
    ''' </summary>
    <Fact>
    Public Sub WriteIniSectionReplacesAllEntries()
        m_ini.WriteIniSection("op1", "host=srv" & Chr(0))
        ' The whole section is replaced: "descr" is gone, and the other section is untouched.
        Assert.Equal("host=srv" & Chr(0), m_ini.ReadIniSection("op1"))
        Assert.Equal("", m_ini.ReadIni("op1", "descr"))
        Assert.Equal("Ufficio", m_ini.ReadIni("Rete", "Nome"))
    End Sub

    <Fact>
    Public Sub SectionsAreListedAndFoundInAnyCase()
        ' Section names come in file order and keep the case written in the file.
        Assert.Equal({"Rete", "op1"}, m_ini.Sezioni.Cast(Of String).ToArray())
        Assert.Equal(2, m_ini.NumeroSezioni)
        Assert.True(m_ini.SectionExists("OP1"))
        Assert.False(m_ini.SectionExists("op2"))
    End Sub

    <Fact>
    Public Sub CheckINIIntegrityFailsOnBlankOrMissingKey()
        Assert.True(m_ini.CheckINIIntegrity(New Collection From {"descr", "porta"}, "op1"))
        ' "Rete" fails only because "vuota" is blank; "Nome" is present.
        Assert.False(m_ini.CheckINIIntegrity(New Collection From {"Nome", "vuota"}, "Rete"))
    End Sub

    <Fact>
    Public Sub CreateFileMakesEmptyFileOnlyWhereNoneExists()
        Dim nuovo As String = IO.Path.Combine(m_folder, "nuovo.ini")
        ' The asserts expect CreateFile to switch the instance to the given path. A new path gives
        ' an empty file with 0 sections. An existing path returns True and keeps its content, as
        ' the 2 sections and "Ufficio" show.
        Assert.True(m_ini.CreateFile(nuovo))
        Assert.Equal("", IO.File.ReadAllText(nuovo))
        Assert.Equal(0, m_ini.NumeroSezioni)
        Assert.True(m_ini.CreateFile(m_file))
        Assert.Equal(2, m_ini.NumeroSezioni)
        Assert.Equal("Ufficio", m_ini.ReadIni("Rete", "Nome"))
    End Sub

End Class
