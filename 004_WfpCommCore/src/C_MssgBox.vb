''' <summary>
''' The kinds of message the files ask for; several names give the same box.
''' </summary>
Public Enum ucMssgBoxTyp
    Information
    Info
    ucMssgBoxTypOK
    Exclamation
    Fehler
    [Error]
    Err
    Critical
    CriticalError
    vbCritical
    StopMessage
    Frage
    Sicher
End Enum

''' <summary>
''' Message boxes of the suite, shown through WfpControlLibCore.ucMssgBox in the user's language and
''' zoom. Frage and Sicher ask Yes/No; every other kind has an OK button.
''' </summary>
Public Class C_MssgBox
    Public Shared Function ucMssgBox(ByVal Text As String, Optional ByVal Typ As ucMssgBoxTyp = ucMssgBoxTyp.Information, Optional ByVal Caption As String = "", Optional ByVal Details As String = "") As MsgBoxResult
        Dim BoxTyp As WfpControlLibCore.ucMssgBox.ucMssgBoxTyp
        Select Case Typ
            Case ucMssgBoxTyp.Frage, ucMssgBoxTyp.Sicher
                BoxTyp = WfpControlLibCore.ucMssgBox.ucMssgBoxTyp.Question
                If Caption = "" Then Caption = "Frage"
            Case ucMssgBoxTyp.Information, ucMssgBoxTyp.Info, ucMssgBoxTyp.ucMssgBoxTypOK
                BoxTyp = WfpControlLibCore.ucMssgBox.ucMssgBoxTyp.Information
                If Caption = "" Then Caption = "Information"
            Case ucMssgBoxTyp.Exclamation
                BoxTyp = WfpControlLibCore.ucMssgBox.ucMssgBoxTyp.Exclamation
                If Caption = "" Then Caption = "Warnung"
            Case Else
                BoxTyp = WfpControlLibCore.ucMssgBox.ucMssgBoxTyp.CriticalError
                If Caption = "" Then Caption = "Fehler"
        End Select
        Return WfpControlLibCore.ucMssgBox.ucMssgBox(Text, Caption, BoxTyp, WfpLocCore.C_Loc.Language, "", C_SharedData.Zoom, Details)
    End Function

    ''' <summary>
    ''' Shows a message given as text or as a code with its arguments ("FE-GL-81{1.2.0.0}{1.1.0.0}"),
    ''' as given.
    ''' </summary>
    Public Shared Function Meldung(ByVal Mssg As String, Optional ByVal Typ As ucMssgBoxTyp = ucMssgBoxTyp.Information, Optional ByVal Caption As String = "", Optional ByVal Details As String = "") As MsgBoxResult
        Return ucMssgBox(Mssg, Typ, Caption, Details)
    End Function
End Class
