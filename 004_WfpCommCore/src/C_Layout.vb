Imports System.Windows.Forms

Public Class C_Layout
    ''' <summary>
    ''' Checks the fields of a container that are marked ValueRequired: the first empty one gets the
    ''' focus and a message names it (Mssg, when given, replaces the text). True when all are filled.
    ''' </summary>
    Public Shared Function RequiredCheckDX(ByVal Mssg As String, ByVal Container As Control) As Boolean
        For Each ctrl As Control In Container.Controls
            If ctrl.GetType.GetProperty("ValueRequired") IsNot Nothing AndAlso CObj(ctrl).ValueRequired AndAlso CStr(CObj(ctrl).Value).Trim = "" Then
                ctrl.Focus()
                C_MssgBox.ucMssgBox(If(Mssg = "", "Bitte füllen Sie das Pflichtfeld [" & CObj(ctrl).ValueCaption & "] aus.", Mssg), ucMssgBoxTyp.Exclamation)
                Return False
            End If
            If ctrl.HasChildren AndAlso Not RequiredCheckDX(Mssg, ctrl) Then Return False
        Next
        Return True
    End Function
End Class
