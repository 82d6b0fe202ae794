' Declares native entry points in ssse32.dll and a small hex helper, so that other code can drive
' a card reader. The entry points cover opening and closing the reader, finding, selecting,
' authenticating, reading and writing contactless cards, and powering and exchanging data with
' contact cards. Almost every native call takes the reader handle as its first argument.
' Module-level fields hold shared values: the handle, error text, read data, a status code and a
' slot number.
Imports System.Runtime.InteropServices
Imports System.Text

Module Module1

    ''' <summary>
    ''' Shared handle for the open reader. Many declarations below name a parameter ReaderHandle
    ''' too, but those parameters are separate from this field.
    ''' </summary>
    Public ReaderHandle As Integer
    '入口id

    Public ErrInfo As String
    '错误信息

    Public readData As String

    ''' <summary>
    ''' Holds the Integer status returned by the most recent native call that a caller chooses to
    ''' store here.
    ''' </summary>
    Public ST As Integer
    '返回状态

    Public ICC_Slot_No As Byte
    '端口模式

    Public Declare Function dc_request Lib "ssse32.dll" (ByVal ReaderHandle As Integer, ByVal Mode As Byte, ByRef TagType As Integer) As Integer
    ' 寻卡
    Public Declare Function dc_anticoll Lib "ssse32.dll" (ByVal ReaderHandle As Integer, ByVal Bcnt As Byte, ByRef snr As Integer) As Integer
    ' 防冲突
    Public Declare Function dc_select Lib "ssse32.dll" (ByVal ReaderHandle As Integer, ByVal snr As Integer, ByRef size As Byte) As Integer
    ' 选卡
    Public Declare Function dc_card_hex Lib "ssse32.dll" (ByVal ReaderHandle As Integer, ByVal Mode As Byte, ByVal snr As String) As Integer
    ' 用户卡片接口，读取卡序列号（16进制字符串）
    Public Declare Function dc_card Lib "ssse32.dll" (ByVal ReaderHandle As Integer, ByVal Mode As Byte, ByRef snr As Integer) As Integer
    ''' <summary>
    ''' String parameters passed ByVal in a Declare statement are marshalled as ANSI buffers the DLL
    ''' can write into, so callers must pass a string already long enough for the result.
    ''' </summary>
    Public Declare Function dc_card_prohex Lib "ssse32.dll" (ByVal ReaderHandle As Integer, ByRef rlen As Byte, ByVal str As String) As Integer
    ' 用户卡片接口，读取卡序列号（字符串）
    Public Declare Function dc_authentication_pass Lib "ssse32.dll" (ByVal icdev As Integer, ByVal Mode As Byte, ByVal scenr As Byte, ByRef byteKey As Byte) As Integer
    ' 密码验证
    Public Declare Function dc_read Lib "ssse32.dll" (ByVal icdev As Integer, ByVal adr As Byte, ByRef byteData As Byte) As Integer
    ' 读块
    Public Declare Function dc_write Lib "ssse32.dll" (ByVal icdev As Integer, ByVal adr As Integer, ByRef byteData As Byte) As Integer
    '  写块
    Public Declare Function dc_halt Lib "ssse32.dll" (ByVal icdev As Integer) As Integer
    ''' <summary>
    ''' Takes a device name and returns an Integer; the other calls take an Integer handle as their
    ''' first argument.
    ''' </summary>
    Public Declare Function ICC_Reader_Open Lib "ssse32.dll" (ByVal dev_name As String) As Integer
    '打开读写器
    Public Declare Function ICC_Reader_Close Lib "ssse32.dll" (ByVal ReaderHandle As Integer) As Integer
    '关闭读写器
    Public Declare Function ICC_PosBeep Lib "ssse32.dll" (ByVal ReaderHandle As Integer, ByVal beeptime As Byte, ByVal ErrInfo As String) As Integer
    '设置蜂鸣器鸣叫时间
    Public Declare Function ICC_Reader_GetPIN Lib "ssse32.dll" (ByVal ReaderHandle As Integer, ByVal VoidMode As Byte, ByRef rlen As Byte, ByVal rdata As String, ByVal timeout As Byte) As Integer
    '输入密码
    Public Declare Function ICC_ReadCardInfofile Lib "ssse32.dll" (ByVal ReaderHandle As Integer, ByVal CardInfos As String, ByVal ErrInfo As String) As Integer
    '读卡片基本信息
    Public Declare Function ICC_ReadHolderInfofile Lib "ssse32.dll" (ByVal ReaderHandle As Integer, ByVal HolderInfos As String, ByVal ErrInfo As String) As Integer
    '读持卡人基本信息
    Public Declare Function ICC_Reader_PowerOn Lib "ssse32.dll" (ByVal ReaderHandle As Integer, ByVal icc_slot_no As Byte, ByRef Response As Byte) As Integer
    '智能卡接触点上电
    Public Declare Function ICC_Reader_PowerOff Lib "ssse32.dll" (ByVal ReaderHandle As Integer, ByVal icc_slot_no As Byte) As Integer
    '智能卡接触点下电
    Public Declare Function ICC_Reader_GetStatus Lib "ssse32.dll" (ByVal ReaderHandle As Integer, ByVal icc_slot_no As Byte) As Integer
    '智能卡触点状态
    Public Declare Function ICC_Reader_Application Lib "ssse32.dll" (ByVal ReaderHandle As Integer, ByVal icc_slot_no As Byte, ByVal Length_of_Command_APDU As Integer, ByRef Command_apdu As Byte, ByRef Response As Byte) As Integer
    '读取智能卡接触点数据
    Public Declare Function ICC_CertCardInfos Lib "ssse32.dll" (ByVal ReaderHandle As Integer, ByVal photoFile As String, ByVal CertInfos As String, ByVal ErrInfo As String) As Integer
    '证书信息卡数据读取
    Public Declare Function ICC_ReadMagCard Lib "ssse32.dll" (ByVal ReaderHandle As Integer, ByVal Cardinfo As String, ByVal ErrInfo As String) As Integer
    '读取磁卡数据
    Public Declare Function ICC_Reader_GetDevID Lib "ssse32.dll" (ByVal ReaderHandle As Integer, ByRef Response As Byte) As Integer
    '获取读写器设备唯一号 
    Public Declare Function Rfc_Activate_CPUCard Lib "ssse32.dll" (ByVal ReaderHandle As Integer, ByVal delaytime As UInt16, ByRef CardType As Byte, ByRef ulen As Integer, ByRef Card_uid As Byte, ByRef rlen As Integer, ByRef rec_data As Byte) As Integer
    ' window7 CPU卡用法

    Public Function getX(ByVal a() As Byte) As String
        ' The output needs two characters per byte, so the initial capacity is half the final
        ' length. Passing Nothing fails here on a.Length, and an empty array yields an empty
        ' string.
        Dim B As New System.Text.StringBuilder(a.Length)
        For Each C As Byte In a
            ' "X2" gives two uppercase hex digits with a leading zero, so {&H0A, &HFF} becomes
            ' "0AFF".
            B.Append(C.ToString("X2"))
        Next
        Return B.ToString
    End Function

End Module
