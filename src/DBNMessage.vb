' Shows the application's message boxes at four severities. Critical and Exclamation build one
' message from a stage name, an error number and a description, then clear Err. Critical then ends
' the program with End, so no code after a Critical call runs.
Option Explicit On 

Imports System.Windows.Forms
Public Class DBNMessage

    Sub Critical(ByVal intErrCode As Integer, ByVal strErrMsg As String, ByVal strStage As String)
        Dim strMessage As String

        ' Str puts a leading space before a non-negative number, so code 5 appears as "( 5)"; the
        ' two vbLf put a blank line before the description.
        strMessage = strStage & "処理中に、エラーが発生しました。(" & Str(intErrCode) & ")" & vbLf & vbLf & strErrMsg
        MsgBox(strMessage, vbCritical, "DBナース - [警告]")
        Err.Clear()
        End
    End Sub

    Sub Exclamation(ByVal intErrCode As Integer, ByVal strErrMsg As String, ByVal strStage As String)
        Dim strMessage As String

        strMessage = strStage & "処理中に、エラーが発生しました。(" & Str(intErrCode) & ")" & vbLf & vbLf & strErrMsg
        MsgBox(strMessage, vbExclamation, "DBナース - [注意]")
        Err.Clear()

    End Sub
    Sub Information(ByVal strMsg As String)
        MsgBox(strMsg, vbInformation, "DBナース - [お知らせ]")
    End Sub
    ''' <summary>
    ''' Returns the MsgBox result as an Integer, 6 for Yes or 7 for No; mbsDefault is OR-ed in to
    ''' choose the default button.
    ''' </summary>
    Function Question(ByVal strMsg As String, ByVal mbsDefault As MsgBoxStyle) As Integer
        Question = MsgBox(strMsg, vbQuestion Or vbYesNo Or mbsDefault, "DBナース -[ 問い合わせ]")
    End Function
End Class
