Imports jp.pelrora.LabelPrintClient.GroupMasterStaging
Imports Xunit

''' <summary>Part 003: user and group management (UserGroupForm).</summary>
<Collection("db")>
Public Class UserGroupTests

    <Fact>
    Public Sub OpenInNormalModeLoadsUsersAndGroups()
        Using driver As New FormDriver, form = FormDriver.Open(New UserGroupForm())
            Assert.Equal(0, form.gInstallMode)
            Dim users = CType(form.cmbLoginUserNM.DataSource, DataTable)
            Assert.Contains(users.Rows.Cast(Of DataRow)(), Function(r) r("login_user_id").ToString().Trim() = "1")
            Assert.Empty(driver.Messages)
        End Using
    End Sub

End Class
