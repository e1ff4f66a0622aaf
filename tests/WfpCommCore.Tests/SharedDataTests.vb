' Runs the shared session data, the tree node rights and the required-field check of the dialogs
' against the fresh database that TestDb.Reset builds. Each test first writes rows with
' C_Data.ExecuteSQL, then sets ids on C_SharedData and reads back what those setters and lookups
' derive. C_SharedData and C_ConnStr share the ini path and the user id, and the rights lists stay
' as loaded until they are reloaded. Message boxes are answered through TestDb.Answer, which also
' collects their texts.
Imports WfpCommCore
Imports WfpDALCore
Imports Xunit

''' <summary>W1 session data, W2 rights of tree nodes, and the required-field check of the dialogs.</summary>
Public Class SharedDataTests
    ''' <summary>
    ''' xUnit makes a new instance for each Fact, so every test starts on a new database and ini
    ''' file.
    ''' </summary>
    Public Sub New()
        TestDb.Reset()
    End Sub

    <Fact>
    Public Sub ID_ACL_gives_org_number_and_level_from_wfp_ACL_ALL_SEL()
        ' The row with values in ID_ACL_2 and ID_ACL_3 must give level 2; the all-NULL row must
        ' give level 4.
        C_Data.ExecuteSQL("INSERT INTO ACL (ACL, ID_ACL_0, ID_ACL_1, ID_ACL_2, ID_ACL_3) VALUES (N'1;7;2', NULL, NULL, 5, 9), (N'1;7;9', NULL, NULL, NULL, NULL)")
        C_SharedData.ID_ACL = 1
        Assert.Equal("1;7;2", C_SharedData.T_ORG_EINHNR)
        Assert.Equal(2, C_SharedData.ACL_ActualLevel)
        C_SharedData.ID_ACL = 2
        Assert.Equal(4, C_SharedData.ACL_ActualLevel)
        ' An id with no row falls back to org number "0" and level -1.
        C_SharedData.ID_ACL = 99
        Assert.Equal("0", C_SharedData.T_ORG_EINHNR)
        Assert.Equal(-1, C_SharedData.ACL_ActualLevel)

        ' With the procedure dropped the read fails, and the setter must give the same fall-backs
        ' instead of throwing.
        C_Data.ExecuteSQL("DROP PROCEDURE wfp_ACL_ALL_SEL")
        C_SharedData.ID_ACL = 1
        Assert.Equal("0", C_SharedData.T_ORG_EINHNR)
        Assert.Equal(-1, C_SharedData.ACL_ActualLevel)
    End Sub

    <Fact>
    Public Sub User_skin_palette_and_name_come_from_wfp_USERS_SEL_with_their_fall_backs()
        ' The ini skin is what UserSkin falls back to when a user's SKIN_NAME is empty or the user
        ' has no row.
        WfpOpenXMLCore.C_XML.IniXmlConfigKey("WfpSkin", "Office 2019 Colorful", C_SharedData.IniFilePath)
        C_Data.ExecuteSQL("INSERT INTO USERS (KURZ, LANG, SKIN_NAME, SKIN_PALETTE) VALUES (N'mm', N'Max Muster', N'Blue', N'Dark'), (N'ab', N'', N'', NULL)")
        Assert.Equal(C_SharedData.IniFilePath, C_ConnStr.IniFilePath)

        C_SharedData.ID_User = 2
        Assert.Equal(2, C_ConnStr.ID_User)
        Assert.Equal("Office 2019 Colorful", C_SharedData.UserSkin)
        Assert.Equal("", C_SharedData.UserSkinPalette)
        C_SharedData.ID_User = 1
        Assert.Equal("Blue", C_SharedData.UserSkin)
        Assert.Equal("Dark", C_SharedData.UserSkinPalette)
        ' Id 3 has no row: the skin falls back to the ini value, but the palette keeps the
        ' previous user's "Dark".
        C_SharedData.ID_User = 3
        Assert.Equal("Office 2019 Colorful", C_SharedData.UserSkin)
        Assert.Equal("Dark", C_SharedData.UserSkinPalette)

        ' No row gives "" and asks again; an empty LANG gives the short name, which then stays.
        Assert.Equal("", C_SharedData.User_Lang)
        ' ID_User 2 has an empty LANG, so User_Lang gives the short name set here.
        C_SharedData.User_Kurz = "ab"
        C_SharedData.ID_User = 2
        Assert.Equal("ab", C_SharedData.User_Lang)
        ' Changing the row afterwards shows that the first value found is kept.
        C_Data.ExecuteSQL("UPDATE USERS SET LANG = N'Anna B' WHERE ID = 2")
        Assert.Equal("ab", C_SharedData.User_Lang)
        Assert.Throws(Of Exception)(Sub() C_SharedData.User_Lang = "x")
    End Sub

    <Fact>
    Public Sub Licence_modules_come_from_LizenzFill_with_the_admin_rule()
        C_Data.ExecuteSQL("INSERT INTO LIZENZ_MODULE (MODULE, CAP) VALUES (N'MAP', N'Karte'), (N'REPORT', N'Berichte')")
        ' Licence 2 has a NULL MODULE_KEY, so its count reads as 0 while its id is still found.
        C_Data.ExecuteSQL("INSERT INTO LIZENZ (ID_LIZENZ_MODULE, MODULE_KEY, ANZAHL) VALUES (1, N'K-1', 5), (2, NULL, 3)")
        C_SharedData.isAdminLogin = False
        C_SharedData.LizenzFill()
        Assert.Equal(5, C_SharedData.Lizenz("MAP"))
        Assert.Equal(0, C_SharedData.Lizenz("REPORT"))
        ' Unknown modules give 0 for the count, "0" for the caption and 0 for the id.
        Assert.Equal(0, C_SharedData.Lizenz("GPS"))
        Assert.Equal("Karte", C_SharedData.LizenzCap("MAP"))
        Assert.Equal("0", C_SharedData.LizenzCap("GPS"))
        Assert.Equal(2, C_SharedData.LizenzId("REPORT"))
        Assert.Equal(0, C_SharedData.LizenzId("GPS"))

        ' Admins get Integer.MaxValue for a keyed module, but a module without a key stays 0.
        C_SharedData.isAdminLogin = True
        Assert.Equal(Integer.MaxValue, C_SharedData.Lizenz("MAP"))
        Assert.Equal(0, C_SharedData.Lizenz("REPORT"))
        C_SharedData.LizenzAdd("GPS", 2, "GPS-Ortung", 7)
        ' Adding an existing module sets its count to 0 here, yet keeps the caption "Karte".
        C_SharedData.LizenzAdd("MAP", 0, "Andere", 9)
        Assert.Equal(Integer.MaxValue, C_SharedData.Lizenz("GPS"))
        Assert.Equal(7, C_SharedData.LizenzId("GPS"))
        Assert.Equal(0, C_SharedData.Lizenz("MAP"))
        Assert.Equal("Karte", C_SharedData.LizenzCap("MAP"))

        C_SharedData.isAdminLogin = False
        ' LizenzFill reloads from the tables, so the added GPS entry is gone again.
        C_SharedData.LizenzFill()
        Assert.Equal(0, C_SharedData.Lizenz("GPS"))
        Assert.Equal(5, C_SharedData.Lizenz("MAP"))
    End Sub

    <Fact>
    Public Sub Node_rights_come_from_their_procedures_and_a_deputy_uses_his_own()
        C_Data.ExecuteSQL("INSERT INTO USERS_ACL_TREEVIEW (ID_USERS, ID_ACL, NODE_TAG, WRITABLE, HIDDEN) VALUES " &
                          "(1, 3, N'nbiKarte', 1, 0), (1, 3, N'nbiBericht', 0, 1), (1, 4, N'nbiAdmin', 1, 0), (2, 3, N'nbiBericht', 1, 0)")
        C_SharedData.ID_User = 1
        C_SharedData.ID_USER_VERTRETER = 0
        C_SharedData.ID_ACL = 3
        ' An empty tag reloads the lists for the current user and ACL.
        C_Rights.IsNodeReadOnly("")
        C_Rights.IsNodeVisible("")
        Assert.False(C_Rights.IsNodeReadOnly("nbiKarte"))
        Assert.True(C_Rights.IsNodeReadOnly("nbiBericht"))
        ' Tags match case-sensitively, so a differently cased tag counts as unlisted.
        Assert.True(C_Rights.IsNodeReadOnly("NBIKARTE"))
        ' nbiAdmin is listed only for ACL 4, and an unlisted node is read-only and hidden.
        Assert.True(C_Rights.IsNodeReadOnly("nbiAdmin"))
        Assert.True(C_Rights.IsNodeVisible("nbiKarte"))
        Assert.False(C_Rights.IsNodeVisible("nbiBericht"))
        Assert.False(C_Rights.IsNodeVisible("nbiAdmin"))

        ' The lists stay until reloaded; then the deputy's rights count.
        C_SharedData.ID_USER_VERTRETER = 2
        ' The old lists still answer until the next reload.
        Assert.False(C_Rights.IsNodeReadOnly("nbiKarte"))
        C_Rights.IsNodeReadOnly("")
        C_Rights.IsNodeVisible("")
        Assert.True(C_Rights.IsNodeReadOnly("nbiKarte"))
        Assert.False(C_Rights.IsNodeReadOnly("nbiBericht"))
        Assert.True(C_Rights.IsNodeVisible("nbiBericht"))
        ' TestDb.Reset does not clear this shared id, so it is set back here.
        C_SharedData.ID_USER_VERTRETER = 0
    End Sub

    <Fact>
    Public Sub RequiredCheckDX_names_the_first_empty_required_field()
        Dim grp As New Windows.Forms.Panel
        Dim inner As New Windows.Forms.Panel
        Dim uctName As New WfpControlLibCore.ucText With {.ValueCaption = "Name", .ValueRequired = True}
        ' The PLZ field is not required, so it must never be named.
        grp.Controls.Add(New WfpControlLibCore.ucText With {.ValueCaption = "PLZ"})
        grp.Controls.Add(inner)
        ' The required field sits one panel deeper, so the check has to search nested containers.
        inner.Controls.Add(uctName)
        Dim ok As Boolean = True
        ' Exactly one box must appear, naming the empty field in brackets.
        Assert.Contains("[Name]", Assert.Single(TestDb.Answer(Sub() ok = C_Layout.RequiredCheckDX("", grp))))
        Assert.False(ok)
        uctName.Value = "Muster GmbH"
        Assert.Empty(TestDb.Answer(Sub() ok = C_Layout.RequiredCheckDX("", grp)))
        Assert.True(ok)
    End Sub
End Class
