' Shows a modal dialog prefilled with company name, street, postal code, city and remark, and
' writes the edited values back through the ByRef arguments only when the dialog is accepted.
' bolRun is reset before ShowDialog and set only by the OK handler, so closing the dialog any
' other way returns False and leaves the caller's variables as passed.
Imports WfpCommCore.C_Layout

Public Class F_LizenzFirma

    Private bolRun As Boolean

    Public Overloads Function Run(ByRef Name As String, ByRef Strasse As String, ByRef PLZ As String, ByRef ORT As String, ByRef Bemerkung As String) As Boolean

        uctFIRMA_NAME.Value = Name
        uctFIRMA_STRASSE.Value = Strasse
        uctFIRMA_PLZ.Value = PLZ
        uctFIRMA_ORT.Value = ORT
        ucrBemerkung.Value = Bemerkung

        bolRun = False

        MyBase.ShowDialog()

        Dim rtnVal As Boolean = (bolRun = True)

        If bolRun = True Then
            Name = uctFIRMA_NAME.Value
            Strasse = uctFIRMA_STRASSE.Value
            PLZ = uctFIRMA_PLZ.Value
            ORT = uctFIRMA_ORT.Value
            Bemerkung = ucrBemerkung.Value
        End If
        Return rtnVal

    End Function

    Private Sub bOK_Click(sender As Object, e As EventArgs) Handles bOK.Click
        ' OK closes the dialog only when RequiredCheckDX returns True for gcLizenz_Key; otherwise
        ' the dialog stays open.
        If RequiredCheckDX("", Me.gcLizenz_Key) = True Then
            bolRun = True
            Me.Close()
        End If
    End Sub

    Private Sub F_LizenzFirma_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If Me.uctFIRMA_NAME.Value = "" Then Me.uctFIRMA_NAME.Focus()
    End Sub

End Class
