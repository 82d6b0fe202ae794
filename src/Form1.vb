' A Windows Forms test panel that drives a card reader through functions imported from Module1 and
' logs every result to ListBox1. Button1 opens the reader and stores the handle in the shared
' ReaderHandle, which every other handler passes on, so it must be clicked first. The slot
' handlers read the slot number from TextBox3 on each click. Each call's return goes into the
' shared ST: a negative value is logged as an error, and otherwise it is often used as a response
' length in bytes.
Option Explicit On

Imports SSSE32Test.Module1
Imports System.Text

Public Class Form1

    ''' <summary>
    ''' Selecting the newly added item keeps the latest log line highlighted, so the log follows the
    ''' newest result.
    ''' </summary>
    Public Sub lstA(ByVal str As String)
        ListBox1.Items.Add(str)
        ListBox1.SelectedIndex = ListBox1.Items.Count - 1
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click

        Dim ip As String = "AUTO"
        ' "AUTO" is the only port argument ever passed; a negative handle means the open failed.
        ReaderHandle = ICC_Reader_Open(ip)
        lstA("ICC_Reader_Open return " & ReaderHandle.ToString)
        If (ReaderHandle < 0) Then
            lstA("error")
        Else
            lstA("ok")
        End If


    End Sub

    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click
        ST = ICC_Reader_Close(ReaderHandle)
        lstA("ICC_Reader_Close return " & ST.ToString)
        If (ST < 0) Then
            lstA("error")
        Else
            lstA("ok")
        End If

    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        ICC_Slot_No = TextBox3.Text
        ' Dim (1024) gives 1025 bytes, and passing T_RData(0) hands the call the start of that
        ' buffer to fill.
        Dim T_RData(1024) As Byte
        ST = ICC_Reader_PowerOn(ReaderHandle, ICC_Slot_No, T_RData(0))
        lstA("ICC_Slot_No= " & ICC_Slot_No.ToString)
        lstA("ICC_Reader_PowerOn return " & ST.ToString)
        If (ST < 0) Then
            lstA("error")
        Else
            ' ST is the response length in bytes, and getX gives two characters per byte, so ST=13
            ' keeps 26 characters and drops the unused buffer.
            lstA(Mid(getX(T_RData), 1, ST * 2))

        End If
    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        ICC_Slot_No = TextBox3.Text

        TextBox2.Text = ""
        ' DoEvents lets the cleared TextBox2 repaint before the reader call blocks the form.
        My.Application.DoEvents()
        Dim T_SData(1024) As Byte
        Dim T_SLen As Integer
        Dim T_RData(1024) As Byte
        Dim Ts As String
        Ts = TextBox1.Text
        ' An odd number of hex digits makes no whole command, so it is not sent.
        If Ts.Length Mod 2 <> 0 Then
            lstA("error: odd number of hex digits")
            Exit Sub
        End If
        ' Each two hex digits make one byte, so "00A40400" gives T_SLen = 4.
        T_SLen = CInt(Ts.Length / 2)

        For i = 0 To T_SLen - 1
            ' Mid is 1-based, so byte i comes from characters 2i+1 and 2i+2, parsed as hex through
            ' the "&h" prefix.
            T_SData(i) = Val("&h" & Mid(Ts, 2 * i + 1, 2))
        Next

        ST = ICC_Reader_Application(ReaderHandle, ICC_Slot_No, T_SLen, T_SData(0), T_RData(0))

        lstA("ICC_Slot_No= " & ICC_Slot_No.ToString)
        lstA("ICC_Reader_Application return " & ST.ToString)
        If (ST < 0) Then
            lstA("error")

        Else

            ' The same trim applies here: ST=2 shows four hex characters.
            TextBox2.Text = Mid(getX(T_RData), 1, ST * 2)

            lstA(TextBox2.Text)

        End If

    End Sub

    Private Sub ListBox1_DoubleClick(sender As System.Object, e As System.EventArgs) Handles ListBox1.DoubleClick
        ' Shows the full log line, which helps with long hex responses that the list cuts off.
        MsgBox(ListBox1.Text)
    End Sub

    Private Sub Button6_Click(sender As System.Object, e As System.EventArgs) Handles Button6.Click
        ICC_Slot_No = TextBox3.Text
        Dim T_DevID(1024) As Byte
        ST = ICC_Reader_GetDevID(ReaderHandle, T_DevID(0))
        lstA("ICC_Reader_GetDevID return " & ST.ToString)
        If (ST < 0) Then
            lstA("error")
        Else
            ' Decodes the buffer with the system default code page and strips NUL characters, so
            ' the zero bytes left in the unused buffer do not appear.
            lstA(Encoding.Default.GetString(T_DevID).Replace(Chr(0), ""))
        End If

    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, e As System.EventArgs) Handles Button5.Click

        ICC_Slot_No = TextBox3.Text

        ST = ICC_Reader_GetStatus(ReaderHandle, ICC_Slot_No)
        lstA("ICC_Slot_No= " & ICC_Slot_No.ToString)
        lstA("ICC_Reader_GetStatus return " & ST.ToString)
        If (ST < 0) Then
            lstA("error")
        Else
            lstA("ok")
        End If

    End Sub

    Private Sub Button7_Click(sender As System.Object, e As System.EventArgs) Handles Button7.Click
        Dim T_TimeOut As Short = 20000 '超时/必填
        Dim T_ULen As Integer = 0
        Dim T_RLen As Integer = 0
        Dim T_UData(4) As Byte
        Dim Card_uid(8) As Byte
        Dim Rec_Data(256) As Byte
        lstA("开始......")
        ' Dividing by 1000 means the timeout of 20000 is logged as 20.
        lstA("时间超时为：" & (T_TimeOut / 1000) & " 秒")
        ST = Rfc_Activate_CPUCard(ReaderHandle, T_TimeOut, T_UData(0), T_ULen, Card_uid(0), T_RLen, Rec_Data(0))
        lstA("Rfc_Activate_CPUCard return " & ST.ToString)
        If (ST < 0) Then
            lstA("error")
        Else
            lstA("ok")
        End If
        lstA("delaytime=" & T_TimeOut.ToString)
        ' Hex drops leading zeros, so each byte is padded to two digits: bytes 3 and 4 print as
        ' "0304".
        lstA("CardType=" & IIf(Hex(T_UData(0)).Length = 2, Hex(T_UData(0)), "0" & Hex(T_UData(0))) & IIf(Hex(T_UData(1)).Length = 2, Hex(T_UData(1)), "0" & Hex(T_UData(1))))
        lstA("ulen=" & T_ULen.ToString)
        ' Only the first four UID bytes are shown, each padded to two hex digits, so 5 prints as "05".
        lstA("Card_uid=" & Mid(getX(Card_uid), 1, 8))
        lstA("rlen=" & T_RLen.ToString)
        Dim x As Integer
        Dim str As String = ""
        ' Only the first T_RLen bytes of Rec_Data hold the response, and each is padded the same
        ' way.
        For x = 0 To T_RLen - 1
            str = str & IIf(Hex(Rec_Data(x)).Length = 2, Hex(Rec_Data(x)), "0" & Hex(Rec_Data(x)))
        Next
        lstA("rec_data=" & str)
    End Sub

    Private Sub Button8_Click(sender As System.Object, e As System.EventArgs) Handles Button8.Click
        ICC_Slot_No = TextBox3.Text
        ST = ICC_Reader_PowerOff(ReaderHandle, ICC_Slot_No)
        lstA("ICC_Slot_No= " & ICC_Slot_No.ToString)
        lstA("ICC_Reader_PowerOff return " & ST.ToString)
        ' Only a failure is reported here, with no "ok" on success.
        If (ST < 0) Then
            lstA("error")
        End If
    End Sub
End Class
