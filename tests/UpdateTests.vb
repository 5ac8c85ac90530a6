Imports System.IO
Imports SellaVia.Update
Imports SellaVia.Update.Contracts
Imports Xunit

Public Class UpdateTests

    Private Shared Function InfoFile(version As String) As String
        Dim parts = version.Split("."c)
        Dim path = IO.Path.GetTempFileName()
        File.WriteAllText(path, String.Format(
            "<UpdateInfo><Programs><Program Name=""TPA3""><MajorRelease Number=""{0}""/><MinorRelease Number=""{1}""/>" &
            "<Build Number=""{2}""/><PatchLevel Number=""{3}""/><Link Uri=""http://127.0.0.1/TPA3.zip""/></Program></Programs></UpdateInfo>",
            parts(0), parts(1), parts(2), parts(3)))
        Return path
    End Function

    Private Shared Function Installed(name As String) As ProgramData
        ' Every test compares against installed version 3.1.2.0.
        Return New ProgramData With {.Name = name, .MajorRelease = "3", .MinorRelease = "1", .Build = "2", .Revision = "0"}
    End Function

    <Theory>
    <InlineData("3.1.2.1", UpdateState.UpdateFound)>
    <InlineData("3.1.2.0", UpdateState.NoUpdateFound)>
    <InlineData("3.0.9.9", UpdateState.NoUpdateFound)>
    Public Sub VersionComparer_ComparesInstalledWithOffered(offered As String, expected As UpdateState)
        Dim result = New VersionComparer().Compare(Installed("TPA3"), InfoFile(offered))
        Assert.Equal(expected, result.Status)
        ' The version and the link are only set for a found update, so they are only checked then.
        If expected = UpdateState.UpdateFound Then
            Assert.Equal(offered, result.Version)
            Assert.Equal("http://127.0.0.1/TPA3.zip", result.UpdateLink)
        End If
    End Sub

    <Fact>
    Public Sub VersionComparer_UnknownProgramHasNoUpdate()
        Assert.Equal(UpdateState.NoUpdateFound, New VersionComparer().Compare(Installed("Other"), InfoFile("9.0.0.0")).Status)
    End Sub

    <Fact>
    Public Sub UpdateInfoModel_LoadReadsEveryProgram()
        Dim model As New UpdateInfoModel()
        model.Load(InfoFile("4.2.7.1"))
        Dim p = Assert.Single(model.Programs)
        Assert.Equal("TPA3", p.Name)
        ' The file's PatchLevel element is read into Revision.
        Assert.Equal({"4", "2", "7", "1"}, {p.MajorRelease, p.MinorRelease, p.Build, p.Revision})
        Assert.Equal("http://127.0.0.1/TPA3.zip", p.Link)
    End Sub

    <Theory>
    <InlineData("3.1.2.1", False, UpdateState.UpdateFound)>
    <InlineData("3.1.2.1", True, UpdateState.ErrorOccurred)>
    <InlineData(Nothing, False, UpdateState.ErrorOccurred)>
    Public Sub UpdateManager_SearchesAtTheConfiguredAddress(offered As String, cutOff As Boolean, expected As UpdateState)
        ' Nothing offered: the address is a local port where no server answers. Cut off: the info file ends inside its XML.
        Dim address = If(offered Is Nothing, "http://127.0.0.1/InfoFiles/UpdateInfo.xml", "file://localhost" & New Uri(InfoFile(offered)).AbsolutePath)
        ' Keeping only the first 60 characters cuts the XML off inside its opening elements.
        ' LocalPath turns the file address back into a disk path.
        If cutOff Then File.WriteAllText(New Uri(address).LocalPath, File.ReadAllText(New Uri(address).LocalPath).Remove(60))
        ' The address is set before the manager is created and cleared in Finally, so later tests
        ' don't inherit it.
        Environment.SetEnvironmentVariable("SELLAVIA_UPDATE_INFO_URI", address)
        Try
            ' The result arrives through SearchCompleted rather than as a return value, so the
            ' handler stores it and signals this event.
            Dim done As New Threading.ManualResetEventSlim()
            Dim result As IUpdateResult = Nothing
            Dim manager As New UpdateManager()
            AddHandler manager.SearchCompleted, Sub(r)
                                                    result = r
                                                    done.Set()
                                                End Sub
            manager.SearchUpdate(Installed("TPA3"))
            ' The 10-second limit makes the test fail rather than hang if SearchCompleted never
            ' fires.
            Assert.True(done.Wait(10000))
            Assert.Equal(expected, result.Status)
        Finally
            Environment.SetEnvironmentVariable("SELLAVIA_UPDATE_INFO_URI", Nothing)
        End Try
    End Sub

End Class
