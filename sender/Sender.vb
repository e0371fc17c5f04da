Imports InTheHand.WindowsMobile.PocketOutlook
Imports System.IO
Imports System.Threading

''' <summary>
''' Sender, the part of SMS Scheduler that sends each scheduled SMS when its time comes. It has no
''' window and stays running: every few seconds it reads sms.dat from its own folder and sends each
''' record whose send time has come since its last look, so records already due when it starts
''' are left, as the list marks them due.
''' </summary>
Module Sender

    Sub Main()
        Dim strPath As String = Path.GetDirectoryName(New Uri(Reflection.Assembly.GetExecutingAssembly().GetName().CodeBase).LocalPath)
        Dim lastLook As DateTime = Now, timeNow As DateTime

        Do
            Thread.Sleep(3000)
            timeNow = Now
            Dim tr As TextReader = New StreamReader(strPath & "\sms.dat")
            For Each strRecord As String In Split(tr.ReadToEnd(), "[@]")
                Dim arrayVal As Array = Split(strRecord, "[~]")
                If UBound(arrayVal) = 2 AndAlso CDate(arrayVal(0)) > lastLook AndAlso CDate(arrayVal(0)) <= timeNow Then
                    sendRecord(arrayVal(1), arrayVal(2))
                End If
            Next
            tr.Close()
            lastLook = timeNow
        Loop
    End Sub

    ''' <summary>
    ''' Sends the message to each number, as frmMain's Send Now does: "[:]" between recipients,
    ''' each number between "[&lt;]" and "[&gt;]", a group's members between "[%]" marks, and "[|]"
    ''' for each line break.
    ''' </summary>
    Sub sendRecord(ByVal strMobiles As String, ByVal strSmsMsg As String)
        Dim objSMS As New SmsMessage
        For Each strPhone As String In Split(Replace(strMobiles, "[%]", ""), "[:]")
            objSMS.To.Add(New Recipient(Split(Split(strPhone, "[<]")(1), "[>]")(0)))
        Next
        objSMS.Body = Replace(strSmsMsg, "[|]", vbCrLf)
        objSMS.Send()
    End Sub
End Module
