Imports MiviRio

Public Class ParsingTests
    Inherits FormTest

    <Fact>
    Public Sub AccountLinesGiveNameDomainAndRight()
        ' The lines include a first entry after the path and indented entries, a repeated account,
        ' an inherit-only entry, a special-access block ended by a blank line, and an entry with
        ' an empty name.
        Dim sLines() As String = {" DOM\u1:(OI)(CI)F", "    Everyone:(OI)(CI)(IO)R", "    DOM\u1:(OI)(CI)N",
                                  "    DOM\u2:(special access:)", "        GENERIC_READ", "        GENERIC_WRITE", "",
                                  "    BUILTIN\Users:R", "    DOM\:R", ""}
        Dim sPerms(,) As String = RdnWithPermissions(sLines, "fold_")

        Assert.Equal(3, sPerms.GetUpperBound(1))
        Assert.Equal({"u1", "DOM", "fold_F"}, {sPerms(0, 0), sPerms(1, 0), sPerms(2, 0)})
        ' Everyone has no domain part, so its domain is empty, and the (IO) flag does not drop the
        ' entry.
        Assert.Equal({"Everyone", "", "fold_R"}, {sPerms(0, 1), sPerms(1, 1), sPerms(2, 1)})
        ' GENERIC_READ with GENERIC_WRITE reduce to W, as the read and write data constants do in
        ' the next test.
        Assert.Equal({"u2", "DOM", "fold_W"}, {sPerms(0, 2), sPerms(1, 2), sPerms(2, 2)})
        Assert.Equal({"Users", "BUILTIN", "fold_R"}, {sPerms(0, 3), sPerms(1, 3), sPerms(2, 3)})
    End Sub

    <Fact>
    Public Sub ConstantsReduceToTheStrongestRight()
        Assert.Equal("F", PermissionsOfConstants({"FILE_GENERIC_READ", "GENERIC_ALL", Nothing}))
        Assert.Equal("C", PermissionsOfConstants({"GENERIC_WRITE", "C"}))
        Assert.Equal("W", PermissionsOfConstants({"FILE_READ_DATA", "FILE_WRITE_DATA"}))
        Assert.Equal("R", PermissionsOfConstants({"READ_CONTROL", "FILE_GENERIC_READ"}))
        Assert.Equal("N", PermissionsOfConstants({"N"}))
        ' GENERIC_ALL gives F in the first case, but here it follows Nothing and the expected
        ' result is ?, so a constant after a Nothing is not counted.
        Assert.Equal("?", PermissionsOfConstants({"READ_CONTROL", Nothing, "GENERIC_ALL"}))
    End Sub

    <Fact>
    Public Sub SnapshotTellsFoldersFromFilesByFlagsAndNames()
        Dim sTopDir As String = NewTree(Path.Combine(NewWorkDir(), "My Top"))
        Start()
        Dim sb As New Text.StringBuilder("MiviRio 01.01.2026  cmd.exe /C Cacls.exe """ & sTopDir & """ /T /C " & vbCrLf & vbCrLf)
        For Each sItem As String In {" (OI)(CI)", "/old.doc (OI)(CI)", "/report.txt ", "/app.log.12 ", "/README ", "/Data "}
            Dim sFlags As String = If(sItem.Contains("("), "(OI)(CI)", "")
            Dim sName As String = sItem.Split(" "c)(0)
            Dim sPath As String = sTopDir & sName
            sb.Append(sPath).Append(" DOM\u:").Append(sFlags).Append("F").Append(vbCrLf)
            sb.Append(New String(" "c, sPath.Length + 1)).Append("Everyone:").Append(sFlags).Append("R").Append(vbCrLf).Append(vbCrLf)
        Next
        File.WriteAllText(gffnMiviRio, sb.ToString, oTextEncoding)
        Dim oFolds() As clsEntry = Nothing, oFiles() As clsEntry = Nothing

        ' Only the top folder exists on disk, so the text alone must split folders from files.
        ' Flagged entries and names without an extension count as folders, so README and Data join
        ' them while app.log.12 stays a file.
        GetPermissions({sTopDir}, oFolds, oFiles, " /T ", True, Nothing, True, False)

        Assert.Equal({sTopDir, sTopDir & "/old.doc", sTopDir & "/README", sTopDir & "/Data"},
                     Array.ConvertAll(oFolds, Function(o) o.FullPath))
        Assert.Equal({sTopDir & "/report.txt", sTopDir & "/app.log.12"}, Array.ConvertAll(oFiles, Function(o) o.FullPath))
        Assert.Equal("fold_F", oFolds(1)("u"))
        Assert.Equal("file_R", oFiles(0)("Everyone"))
    End Sub
End Class
