Imports System.Net.NetworkInformation
Imports System.Runtime.InteropServices
Module Module1

    ''' <summary>
    ''' Caches the first non-zero MAC found by GetMac; once set, later calls return it for any host
    ''' argument without new lookups.
    ''' </summary>
    Public MyMacAddress As String
    Public TmpAry() As String
    ''' <summary>
    ''' Path of the activation file that FormAct writes.
    ''' </summary>
    Public lcFile As String
    ''' <summary>
    ''' Win32 ARP request. DestIP takes the address bytes read as Int32, and PhyAddrLen is passed in
    ''' as the buffer size.
    ''' </summary>
    Public Declare Function SendARP Lib "iphlpapi.dll" (DestIP As Int32, SrcIP As Int32, pMacAddr As Byte(), ByRef PhyAddrLen As Int32) As Int32
    ''' <summary>
    ''' Single shared connection, opened lazily by SqlqueryAmazonInsertUpdate and then reused by
    ''' SqlQueryAmazon, so SqlqueryAmazonInsertUpdate must run before the first query.
    ''' </summary>
    Public cnAmazon As New MySql.Data.MySqlClient.MySqlConnection
    Public cmdAmazon As New MySql.Data.MySqlClient.MySqlCommand

    ''' <summary>
    ''' Reads the board serial through a late-bound WMI moniker, picking the Win32_BaseBoard
    ''' instance keyed by its Tag; any failure leaves the result as "".
    ''' </summary>
    Public Function GetMotherBoardCode() As String
        Dim StrCode As String = ""
        Try
            Dim objWMIService As Object = GetObject("winmgmts:")
            Dim Item As String = "Win32_BaseBoard"
            Dim TagName As String = Item & ".Tag=""Base Board"""
            Dim objItems As Object = objWMIService.InstancesOf(Item)
            StrCode = objItems(TagName).SerialNumber.ToString.Trim
            System.Runtime.InteropServices.Marshal.ReleaseComObject(objWMIService)
        Catch ex As Exception

        End Try
        Return StrCode
    End Function

    Public Function GetHardDiskSerialNumber(ByVal DrvIdx As Byte) As String
        Dim StrCode As String = ""
        Try
            Dim objWMIService As Object = GetObject("winmgmts:")
            Dim Item As String = "Win32_PhysicalMedia"
            ' Backslashes are doubled as WMI object paths require; DrvIdx 0 selects
            ' PHYSICALDRIVE0.
            Dim TagName As String = Item & ".Tag=""\\\\.\\PHYSICALDRIVE" & DrvIdx & """"
            Dim objItems As Object = objWMIService.InstancesOf(Item)
            StrCode = objItems(TagName).SerialNumber.ToString.Trim
            System.Runtime.InteropServices.Marshal.ReleaseComObject(objWMIService)
        Catch ex As Exception

        End Try
        Return StrCode
    End Function

    ''' <summary>
    ''' Returns the ProcessorId of the processor whose DeviceID is CPU0, or "" if the WMI lookup
    ''' throws.
    ''' </summary>
    Public Function GetCpuNo2() As String
        Dim StrCode As String = ""
        Try
            Dim ManagementClassString As Object = "Win32_Processor"
            Dim Item As String = "CPU0"
            Dim ManagementClass As Object = GetObject("winmgmts:")
            Dim objItems As Object = ManagementClass.InstancesOf(ManagementClassString)
            StrCode = objItems(ManagementClassString & ".DeviceID=""" & Item & """").ProcessorId
        Catch ex As Exception
        End Try
        Return StrCode
    End Function


    ''' <summary>
    ''' Resolves the host through DNS and sends an ARP request to each address. It keeps the replies
    ''' that are not all zero in rMacAddress and caches and returns the first. It returns "" when
    ''' nothing usable is found or an exception occurs.
    ''' </summary>
    Public Function GetMac(HostNameOrIP As String, Optional ByRef rMacAddress() As String = Nothing) As String
        GetMac = ""
        If MyMacAddress <> "" Then
            GetMac = MyMacAddress
            Exit Function
        End If

        rMacAddress = Nothing
        Dim Tmp As Integer = -1
        Dim mac() As String = Nothing
        Try
            ' Each GetHostAddresses call resolves again; the array is sized from this first
            ' result.
            ReDim mac(0 To Net.Dns.GetHostAddresses(HostNameOrIP).Count - 1)
            For counter As Integer = 0 To Net.Dns.GetHostAddresses(HostNameOrIP).Count - 1
                Dim destIP As Net.IPAddress = Net.Dns.GetHostAddresses(HostNameOrIP)(counter)
                ' Six bytes for an Ethernet address. The SendARP return value is ignored, so a
                ' failed request leaves zeros, which the filter below drops.
                Dim MacArr(5) As Byte
                Dim lenMac As Integer = MacArr.Length
                SendARP(BitConverter.ToInt32(destIP.GetAddressBytes(), 0), 0, MacArr, lenMac)
                ' Formats as hyphenated hex pairs, such as 00-1A-2B-3C-4D-5E.
                Dim mac_dest As String = BitConverter.ToString(MacArr, 0, MacArr.Length)
                mac(counter) = mac_dest
            Next
            Tmp = -1

            ' Tmp = array list index
            For i As Integer = 0 To mac.GetUpperBound(0)
                ' The first pass only counts usable entries so rMacAddress can be sized exactly;
                ' two usable entries leave Tmp at 1, giving ReDim(0 To 1).
                If Not mac(i) Is Nothing AndAlso mac(i) <> "00-00-00-00-00-00" Then
                    Tmp += 1
                End If
            Next
            ' With none found, rMacAddress stays Nothing and the cache stays empty, so the next
            ' call tries again.
            If Tmp < 0 Then Exit Function
            ReDim rMacAddress(0 To Tmp)
            Tmp = -1

            ' Tmp = array rMacAddress index
            For i As Integer = 0 To mac.GetUpperBound(0)
                If Not mac(i) Is Nothing AndAlso mac(i) <> "00-00-00-00-00-00" Then
                    Tmp += 1
                    rMacAddress(Tmp) = mac(i)
                End If
            Next
            MyMacAddress = rMacAddress(0)
            Return MyMacAddress
        Catch ex As Exception
        End Try
    End Function


    ''' <summary>
    ''' Fills a DataTable through cnAmazon. On an open-DataReader or unset-connection error it
    ''' retries once on a private non-pooled connection. Any other error is shown and Nothing is
    ''' returned. Every branch exits the Do on its first pass, and an exception raised during the
    ''' retry reaches the caller.
    ''' </summary>
    Public Function SqlQueryAmazon(ByVal sqlStr As String) As DataTable
        Dim dt As DataTable = Nothing
        Dim dataTable As New DataTable
        Dim dataAdapter As MySql.Data.MySqlClient.MySqlDataAdapter = New MySql.Data.MySqlClient.MySqlDataAdapter(sqlStr, cnAmazon)
        ' Allows queries to run for up to 600 seconds.
        dataAdapter.SelectCommand.CommandTimeout = 600
        Do
            Try
                dataAdapter.Fill(dataTable)
                dt = dataTable
                Exit Do
            Catch ex As Exception
                ' Pauses about two seconds while still pumping UI messages before deciding how to
                ' recover.
                AppDoEvents(2)
                ' Recovery is chosen by matching the lowercased exception message text.
                If InStr(LCase(ex.Message), "is already an open datareader associated with this connection") > 0 Or InStr(LCase(ex.Message), "connection property has not been set or is null") > 0 Then
                    Dim cnFbi As New MySql.Data.MySqlClient.MySqlConnection
                    cnFbi.ConnectionString = "Server=" & My.Settings.dbserver & " ;" & "User=" & DecodeW("<ENCODED_DB_USER>") & "; Password=" & DecodeW("<ENCODED_DB_PASSWORD>") & ";" & "Database=" & "lcdata" & "; Pooling=false;" & "CharSet=utf8"
                    cnFbi.Open()
                    Dim dataTable2 As New DataTable
                    Dim dataAdapter2 As MySql.Data.MySqlClient.MySqlDataAdapter = New MySql.Data.MySqlClient.MySqlDataAdapter(sqlStr, cnFbi)
                    dataAdapter2.SelectCommand.CommandTimeout = 600
                    dataAdapter2.Fill(dataTable2)

                    dt = dataTable2

                    dataTable2.Dispose()
                    dataTable2 = Nothing
                    dataAdapter2.Dispose()
                    dataAdapter2 = Nothing
                    cnFbi.Close()
                    cnFbi = Nothing
                    Exit Do
                Else
                    MsgBox(ex.Message)
                    Exit Do
                End If
            End Try
        Loop
        SqlQueryAmazon = dt
    End Function

    ''' <summary>
    ''' Opens cnAmazon when it is not open, using the configured server and decoded credentials. It
    ''' then runs str as a non-query and returns the affected row count. An empty str only ensures
    ''' the connection and returns 0. Errors from Open or ExecuteNonQuery reach the caller.
    ''' </summary>
    Public Function SqlqueryAmazonInsertUpdate(ByVal str As String) As Integer
        SqlqueryAmazonInsertUpdate = 0
        If cnAmazon.State <> ConnectionState.Open Then
            cnAmazon.ConnectionString = "Server=" & My.Settings.dbserver & " ;" & "User=" & DecodeW("<ENCODED_DB_USER>") & "; Password=" & DecodeW("<ENCODED_DB_PASSWORD>") & " ; Database=" & "lcdata" & "; Pooling=false;" & "CharSet=utf8mb4"
            cnAmazon.Open()
        End If

        If str <> "" Then
            cmdAmazon.Connection = cnAmazon
            cmdAmazon.CommandText = str
            SqlqueryAmazonInsertUpdate = cmdAmazon.ExecuteNonQuery()
        End If

    End Function

    ''' <summary>
    ''' With xSec at 0 or below it pumps messages once; otherwise it spins, pumping messages, until
    ''' xSec whole seconds have passed.
    ''' </summary>
    Public Sub AppDoEvents(Optional xSec As Integer = 0)
        On Error Resume Next
        Dim t As Date
        If xSec <= 0 Then
            Application.DoEvents()
        Else
            t = Now
            ' DateDiff counts second boundaries crossed, so a start at 0.9 s with xSec 2 ends at
            ' 2.0 s, after only 1.1 s.
            Do While DateDiff(DateInterval.Second, t, Now) < xSec : Application.DoEvents() : Loop
        End If
    End Sub


    '處理中文
    Public Function EncodeW(ByVal SourceCode As String) As String
        ' Each character code c becomes (c+47)/2-47 as text, prefixed by that text's length. For
        ' example, A (65) gives 9, written 19, and B (66) gives 9.5, written 39.5.
        Dim i As Integer
        Dim TmpCode As String
        EncodeW = ""
        If SourceCode = "" Then Exit Function
        For i = 1 To Len(SourceCode)
            TmpCode = (Asc(Mid(SourceCode, i, 1)) + 47) / 2 - 47
            EncodeW = EncodeW & Len(Trim(TmpCode)) & TmpCode
        Next i
    End Function

    '處理中文
    Public Function DecodeW(ByVal ReturnCode As String) As String
        Dim A As Integer
        Dim B As Integer
        DecodeW = ""
        Try
            ReturnCode = Trim(ReturnCode)
            If ReturnCode = "" Then Exit Function
            A = 1
            Do While A < Len(ReturnCode)
                B = Mid(ReturnCode, A, 1)
                DecodeW = DecodeW & Chr((Mid(ReturnCode, A + 1, B) + 47) * 2 - 47)
                A = A + B + 1
            Loop
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' ByRef lets the caller's variable be cleared after disposal.
    ''' </summary>
    Public Sub CloseRS(ByRef xDataTable As DataTable)
        If xDataTable IsNot Nothing Then xDataTable.Dispose()
        xDataTable = Nothing
    End Sub

    Public Function SysDat() As String
        SysDat = Format(Now, "yyyy/MM/dd")
        ' Text of 9 characters is treated as a three-digit year and converted through DatAmerW.
        If Len(SysDat) = 9 Then SysDat = DatAmerW(SysDat)
    End Function

    ''' <summary>
    ''' Any argument other than 4, 6 or 8 returns "".
    ''' </summary>
    Public Function SysTim(Optional format4or6or8 As Integer = 6) As String
        SysTim = ""
        If format4or6or8 = 8 Then SysTim = Format(Now, "HH:mm:ss")
        If format4or6or8 = 6 Then SysTim = Format(Now, "HHmmss")
        If format4or6or8 = 4 Then SysTim = Format(Now, "HHmm")
    End Function

    ''' <summary>
    ''' Adds 1911 to the leading three digits and appends six characters from position 4, so 100
    ''' becomes 2011. Trim removes the leading space that Str puts before positive numbers.
    ''' </summary>
    Public Function DatAmerW(ChinaDate As String) As String
        DatAmerW = ""
        ChinaDate = Trim(ChinaDate)
        If ChinaDate = "" Then Exit Function
        DatAmerW = Trim(Str(Val(Left(ChinaDate, 3)) + 1911) + Mid(ChinaDate, 4, 6))
    End Function

    ''' <summary>使用DES加密法加密输入字符串</summary>
    ''' <param name="sInputString">需要加密的字符串</param>
    ''' <returns>加密后的字符串</returns>
    Public Function EncodeString(ByVal sInputString As String) As String
        ' Setting des.Key throws unless the decoded key yields 8 ASCII bytes, the DES key size.
        Dim sKey = DecodeW("<ENCODED_DES_KEY>")

        ' 将输入字符串转换为字节数组
        Dim DataToEncrypt() As Byte = System.Text.UTF8Encoding.UTF8.GetBytes(sInputString)

        ' 实例化一个默认的DES加密服务，此处并未指定具体的加密方式
        Dim des As New Security.Cryptography.DESCryptoServiceProvider

        ' 将DES加密的密钥和偏移量设置为相同的字符串
        des.Key = System.Text.Encoding.ASCII.GetBytes(sKey)
        ' The defaults of DESCryptoServiceProvider apply, CBC mode with PKCS7 padding, so the
        ' output is a multiple of 8 bytes; 16 bytes give 47 characters of hyphenated hex.
        des.IV = System.Text.Encoding.ASCII.GetBytes(sKey)

        ' 创建一个加密操作
        Dim desEncrypt As System.Security.Cryptography.ICryptoTransform = des.CreateEncryptor
        ' 根据输入字符串的字节数组计算加密后的结果
        Dim result() As Byte = desEncrypt.TransformFinalBlock(DataToEncrypt, 0, DataToEncrypt.Length)

        ' 返回一个将每个加密字节按两位十六进制连接后的字符串
        Return BitConverter.ToString(result)
    End Function

    ''' <summary>使用DES加密法解密输入字符串</summary>
    ''' <param name="sInputString">需要解密的字符串</param>
    ''' <returns>解密后的字符串</returns>
    Public Function DecodeString(ByVal sInputString As String) As String
        DecodeString = ""
        Try
            Dim sKey = DecodeW("<ENCODED_DES_KEY>")

            ' 按“-”将字符串分解为字符数组
            Dim strArray() As String = sInputString.Split("-".ToCharArray)
            ' VB array bounds make this one byte longer than strArray, and the extra byte stays
            ' zero.
            Dim DataToDecrypt(strArray.Length) As Byte

            ' 遍历字符数组，按16进制将其转换为字节数组
            For i As Integer = 0 To strArray.Length - 1
                ' A piece that is not hex, such as the single empty piece from empty input, throws
                ' here and the function returns "".
                DataToDecrypt(i) = Byte.Parse(strArray(i), Globalization.NumberStyles.HexNumber)
            Next

            ' 实例化一个默认的DES加密服务，此处并未指定具体的加密方式
            Dim des As New Security.Cryptography.DESCryptoServiceProvider

            ' 将DES加密的密钥和偏移量设置为相同的字符串
            des.Key = System.Text.Encoding.ASCII.GetBytes(sKey)
            des.IV = System.Text.Encoding.ASCII.GetBytes(sKey)

            ' 创建一个解密操作
            Dim desDecrypt As System.Security.Cryptography.ICryptoTransform = des.CreateDecryptor
            ' The count Length-1 excludes the extra trailing byte, so exactly the parsed bytes are
            ' decrypted.
            Dim result() As Byte = desDecrypt.TransformFinalBlock(DataToDecrypt, 0, DataToDecrypt.Length - 1)

            ' 将解密操作所得字节数组按UTF8编码转换为字符串
            DecodeString = System.Text.UTF8Encoding.UTF8.GetString(result)

        Catch ex As Exception

        End Try

    End Function
    ''' <summary>
    ''' Counts characters whose Asc value is 1 to 127 as one unit and any other as two, so A中 gives
    ''' 3.
    ''' </summary>
    Public Function LenW(ByVal LenString As String) As Long
        Dim i As Long
        Dim iLen As Long
        'GB字串的長度一半
        LenW = 0
        iLen = Len(LenString)
        For i = 1 To iLen
            If Asc(Mid(LenString, i, 1)) >= 1 And Asc(Mid(LenString, i, 1)) <= 127 Then
                LenW = LenW + 1
            Else
                LenW = LenW + 2
            End If
        Next i
    End Function

    ''' <summary>
    ''' First replaces every ASCII apostrophe with a typographic one. Then it blanks out or boxes
    ''' the listed UTF-16 code units one at a time.
    ''' </summary>
    Public Function FixSQL(ByVal str As String) As String
        '加強SQL字串安全性,取代可能造成危害的字
        Dim x As Long
        Dim y As Long
        FixSQL = ""

        Do
            x = InStr(1, str, "'")
            If x = 0 Then Exit Do
            ' The loop ends because the replacement character no longer matches the search.
            Mid(str, x, 1) = "’"
        Loop

        ' Mid$ assignment keeps the string length, so y stays a valid bound throughout the scan.
        y = Len(str)
        x = 1
        Do While x <= y
            Select Case AscW(Mid$(str, x, 1))
                Case 55357
                    Mid$(str, x, 1) = " "
                Case 55358
                    Mid$(str, x, 1) = " "
                Case 56808
                    Mid$(str, x, 1) = " "
                Case 57340
                    Mid$(str, x, 1) = "□"
                Case 56842
                    Mid$(str, x, 1) = " "
            End Select
            x = x + 1
        Loop

        FixSQL = str
    End Function
End Module
