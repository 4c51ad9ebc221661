Imports System.IO
Imports Microsoft.Win32
Imports System.Runtime.InteropServices.Marshal
Imports System.Collections.Generic

Public NotInheritable Class ActivationClient
    Public Enum ContactServerResult As Byte
        OK = &H0
        Shutdown = &H1
        Unavailable = &H2
    End Enum

    Private Const SERVER1_PROVIDER As String = "http://activate.example/ProviderActivation.ashx"
    Private Const SERVER1_PROVIDER_UPDATED As String = "http://activate.example/ProviderHandler.ashx"

    Private Enum ResponseType As Byte
        ActivatableItemsResonse = &H0
        ActivationResponse = &H1
        DeactivationResponse = &H2
        ContactServerResponse = &H3
        ErrorResponse = &HFF
    End Enum

    Private Enum RequestType As Byte
        ActivatableItemsRequest = &H0
        ActivationRequest = &H1
        DeactivationRequest = &H2
        ContactServerRequest = &H3
        DeactivationRequestExpired = &H4
        ActivationFileDownloadRequest = &H5
        ActivatableItemsRequestBySite = &H6
    End Enum

    Private Sub New()
    End Sub

    Private Shared Function CreatePlainTextRequest(ByVal Url As String, ByVal Proxy As System.Net.IWebProxy) As System.Net.HttpWebRequest
        Dim NewWebRequest As Net.HttpWebRequest = Net.WebRequest.Create(Url)
        NewWebRequest.Method = System.Net.WebRequestMethods.Http.Post
        NewWebRequest.ContentType = "text/plain"
        NewWebRequest.Proxy = Proxy
        Return NewWebRequest
    End Function

    Private Shared Function CreateRequest(ByVal Url As String, ByVal Proxy As System.Net.IWebProxy, ByVal Output As MemoryStream) As System.Net.HttpWebRequest
        Dim NewWebRequest As Net.HttpWebRequest = Net.WebRequest.Create(Url)
        NewWebRequest.ContentLength = Output.Length
        NewWebRequest.Method = Net.WebRequestMethods.Http.Post
        NewWebRequest.ContentType = "application/octet-stream"
        NewWebRequest.Proxy = Proxy
        Output.WriteTo(NewWebRequest.GetRequestStream)
        Return NewWebRequest
    End Function

    Private Shared Sub InstallLicenseFile(ByVal fileData As Byte())
        Dim AssemblyDirectory As String = IO.Path.GetTempPath & Guid.NewGuid.ToString
        IO.Directory.CreateDirectory(AssemblyDirectory)
        IO.File.WriteAllBytes(AssemblyDirectory & "\VelmeNex License.dll", fileData)
        If Not HasLicensePublicKeyToken(AssemblyDirectory & "\VelmeNex License.dll") Then
            IO.Directory.Delete(AssemblyDirectory, True)
            Throw New Exception("The VelmeNex License file received from the activation server is not valid.")
        End If
        ZennoRia.Win32.Fusion.AssemblyCache.InstallAssembly(AssemblyDirectory & "\VelmeNex License.dll", Nothing, ZennoRia.Win32.Fusion.AssemblyCommitFlags.Force)
        Reflection.Assembly.LoadFile(AssemblyDirectory & "\VelmeNex License.dll")
        IO.Directory.Delete(AssemblyDirectory, True)
    End Sub

    Private Shared Function HasLicensePublicKeyToken(ByVal assemblyPath As String) As Boolean
        Dim token As Byte()
        Try
            token = Reflection.AssemblyName.GetAssemblyName(assemblyPath).GetPublicKeyToken
        Catch ex As Exception
            Return False
        End Try
        If token Is Nothing OrElse token.Length = 0 Then Return False
        Return String.Equals(BitConverter.ToString(token).Replace("-", String.Empty), "4a99020e74365197", StringComparison.OrdinalIgnoreCase)
    End Function

    Private Shared Sub UninstallLicenseFile()
        Dim AssemblyInstallPath As String = Directory.GetParent(System.Environment.GetFolderPath(Environment.SpecialFolder.System)).FullName & "\assembly\GAC_MSIL\VelmeNex License"
        Dim Disposition As ZennoRia.Win32.Fusion.AssemblyCacheUninstallDisposition
        If Not String.IsNullOrEmpty(LicenseInfo.LicenseAssemblyPath) Then
            System.IO.File.Delete(LicenseInfo.LicenseAssemblyPath)
            Return
        Else
            Try
                ZennoRia.Win32.Fusion.AssemblyCache.UninstallAssembly("VelmeNex License, Version=1.0.0.0, Culture=neutral, PublicKeyToken=4a99020e74365197, processorArchitecture=MSIL", New ZennoRia.Win32.Fusion.InstallReference(ZennoRia.Win32.Fusion.InstallReferenceGuid.FilePathGuid, "VelmeNex License", "VelmeNex License"), Disposition)
            Catch
            End Try

            Try
                ZennoRia.Win32.Fusion.AssemblyCache.UninstallAssembly("VelmeNex License, Version=1.0.0.0, Culture=neutral, PublicKeyToken=4a99020e74365197, processorArchitecture=MSIL", New ZennoRia.Win32.Fusion.InstallReference(ZennoRia.Win32.Fusion.InstallReferenceGuid.MsiGuid, "VelmeNex License", "VelmeNex License"), Disposition)
            Catch
            End Try

            Try
                ZennoRia.Win32.Fusion.AssemblyCache.UninstallAssembly("VelmeNex License, Version=1.0.0.0, Culture=neutral, PublicKeyToken=4a99020e74365197, processorArchitecture=MSIL", New ZennoRia.Win32.Fusion.InstallReference(ZennoRia.Win32.Fusion.InstallReferenceGuid.OpaqueGuid, "VelmeNex License", "VelmeNex License"), Disposition)
            Catch
            End Try

            Try
                ZennoRia.Win32.Fusion.AssemblyCache.UninstallAssembly("VelmeNex License, Version=1.0.0.0, Culture=neutral, PublicKeyToken=4a99020e74365197, processorArchitecture=MSIL", New ZennoRia.Win32.Fusion.InstallReference(ZennoRia.Win32.Fusion.InstallReferenceGuid.OsInstallGuid, "VelmeNex License", "VelmeNex License"), Disposition)
            Catch
            End Try

            Try
                ZennoRia.Win32.Fusion.AssemblyCache.UninstallAssembly("VelmeNex License, Version=1.0.0.0, Culture=neutral, PublicKeyToken=4a99020e74365197, processorArchitecture=MSIL", New ZennoRia.Win32.Fusion.InstallReference(ZennoRia.Win32.Fusion.InstallReferenceGuid.UninstallSubkeyGuid, "VelmeNex License", "VelmeNex License"), Disposition)
            Catch
            End Try

            Try
                ZennoRia.Win32.Fusion.AssemblyCache.UninstallAssembly("VelmeNex License, Version=1.0.0.0, Culture=neutral, PublicKeyToken=4a99020e74365197, processorArchitecture=MSIL", Nothing, Disposition)
            Catch
            End Try
        End If

        If IO.File.Exists(LicenseInfo.GetZennoRiaLicensePath) Then
            IO.File.Delete(LicenseInfo.GetZennoRiaLicensePath)
        End If

        If IO.Directory.Exists(AssemblyInstallPath) Then
            Throw New UnauthorizedAccessException("The VelmeNex License file could not be uninstalled.  Close Visual Studio and all VelmeNex programs and try to deactivate again.")
        End If
    End Sub

#Region "Public Shared Functions - site activation"

    ''' <summary>
    ''' Tests the TCP port to see if it is listening and if the activation site is currently running.  Randomly calling each of the three activation sites until one responds with a success message.
    ''' </summary>
    ''' <param name="port">The port to test</param>
    ''' <returns>Returns the URL to the active site found.  If no active site found, the returned URL has no host name.</returns>
    Public Shared Function GetActivationServerUrl(ByVal port As Integer) As String
        Dim serverUrl As String
        Dim portFailed As Boolean = False
        Dim beginGetFilePath As String = "ClientHandler.ashx"
        Dim hostName As String = "activate.example"
        Dim serverList As New List(Of String)
        serverList.Add("activate.example")
        serverList.Add("activate2.example")
        serverList.Add("activate3.example")
        Dim siteFound As Boolean = False
        If serverList.Count > 0 Then
            Do While siteFound = False
                Dim rand As New Random(DateTime.Now.Second)
                Dim c = rand.Next(0, serverList.Count)
                If c > serverList.Count - 1 Then
                    c = serverList.Count - 1
                End If
                hostName = serverList.Item(c)
                portFailed = False
                If IsServerAndPortAvailable(hostName, port) Then
                    'the port is open, look to see if the site is online
                    If IsWebSiteOnline(hostName) Then
                        'the site is online, can end loop!
                        siteFound = True
                        Exit Do
                    Else
                        'site isn't responding
                        portFailed = True
                    End If
                Else
                    'the port is closed, continue checking other servers
                    portFailed = True
                End If
                'if the port failed to connect, remove the server from the list and check a new random server
                If portFailed Then
                    siteFound = False
                    serverList.Remove(hostName)
                    'no more servers to check, clear the host name
                    If serverList.Count = 0 Then
                        hostName = String.Empty
                        Exit Do
                    End If
                End If
            Loop
        End If

        If port = 80 Then
            serverUrl = String.Join("/", "http:/", hostName, beginGetFilePath)
        ElseIf port = 443 Then
            serverUrl = String.Join("/", "https:/", hostName, beginGetFilePath)
        Else
            serverUrl = String.Join("/", "http:/", hostName & ":" & port.ToString, beginGetFilePath)
        End If
        Return serverUrl
    End Function

    Private Shared Function IsWebSiteOnline(ByVal hostName As String) As Boolean
        Try
            Dim url As String = String.Join("/", "http:/", hostName, "testhandler.ashx")

            'create a hidden request to the handler and look for the ACK
            Using outputStream As New IO.MemoryStream
                Dim request As System.Net.HttpWebRequest = CreateRequest(url, Net.WebRequest.GetSystemWebProxy(), outputStream)
                Try
                    Dim response As Net.HttpWebResponse = request.GetResponse
                    Using reader As New IO.StreamReader(response.GetResponseStream)
                        Dim responseText As String = reader.ReadToEnd
                        If responseText.ToLower.Equals("ack") Then
                            'good response from activation server, can use this one
                            Return True
                        End If
                    End Using
                Catch ex As Exception
                    'do nothing really, just didn't find a good response from the server
                End Try
            End Using
        Catch ex As Exception
            Return False
        End Try
        Return False
    End Function

    Private Shared Function IsServerAndPortAvailable(ByVal hostName As String, ByVal port As Integer) As Boolean
        Dim isAvailable As Boolean = False
        Using pinger As New Net.NetworkInformation.Ping
            'make sure the server answers before trying the port
            If pinger.Send(hostName, 1500).Status = Net.NetworkInformation.IPStatus.Success Then
                Using client As New Net.Sockets.TcpClient
                    Try
                        client.Connect(hostName, port)
                        client.Close()
                        Return True
                    Catch ex As Exception
                        Return False
                    End Try
                End Using
            End If
            isAvailable = False
        End Using
        Return isAvailable
    End Function

#End Region
#Region "Private Shared Functions - provider activation"

    Private Shared Function Provider_ContactServerRequest(ByVal requestType As ProviderActivationRequestTypeEnum, ByVal serialNumber As String, ByVal sitePrimaryKey As String, ByVal ParamArray additionalParams As String()) As Byte()
        Dim outputRequest As String = String.Empty
        outputRequest = CInt(requestType).ToString & "|"
        outputRequest &= serialNumber & "|"
        outputRequest &= sitePrimaryKey
        For Each s As String In additionalParams
            outputRequest &= "|" & s
        Next
        Return System.Text.Encoding.UTF8.GetBytes(outputRequest)
    End Function


#End Region

#Region "Public Shared Functions - contact server"

    Public Shared Function ContactActivationServer(ByVal Serial As String, ByVal MacAddress As String, ByVal ComputerName As String, ByVal SitePK As Integer) As ContactServerResult
        Return ContactActivationServer(Serial, MacAddress, ComputerName, SitePK, Nothing)
    End Function

    Public Shared Function ContactActivationServer(ByVal Serial As String, ByVal MacAddress As String, ByVal ComputerName As String, ByVal SitePK As Integer, ByVal version As String) As ContactServerResult
        Try
            Dim WebRequest As Net.HttpWebRequest
            Dim WebResponse As Net.HttpWebResponse = Nothing
            Dim PostData As New IO.MemoryStream
            Dim Writer As New BinaryWriter(PostData)
            Writer.Write(CByte(RequestType.ContactServerRequest))
            Writer.Write(Serial)
            Writer.Write(MacAddress)
            Writer.Write(ComputerName)
            Dim CallingAssemblyName As Reflection.AssemblyName = Reflection.Assembly.GetCallingAssembly.GetName
            Writer.Write(CallingAssemblyName.Name)
            If String.IsNullOrEmpty(version) Then
                Writer.Write(CallingAssemblyName.Version.ToString)
            Else
                Writer.Write(version)
            End If
            Writer.Write(SitePK)
            Writer.Write(Reflection.Assembly.GetCallingAssembly.Location)
            WebRequest = CreateRequest(GetActivationServerUrl(80), Net.WebRequest.GetSystemWebProxy, PostData)
            Try
                WebResponse = WebRequest.GetResponse
            Catch ex As Exception
                Return ContactServerResult.Unavailable
            End Try
            Dim ResponseData As New IO.MemoryStream
            Dim x As Integer = 0
            While x < WebResponse.ContentLength
                Dim buf(8191) As Byte
                Dim bytesRead As Integer = WebResponse.GetResponseStream.Read(buf, 0, &H2000)
                ResponseData.Write(buf, 0, bytesRead)
                x += bytesRead
            End While
            ResponseData.Seek(0, SeekOrigin.Begin)
            Dim Reader As New BinaryReader(ResponseData)
            Select Case CType(Reader.ReadByte(), ResponseType)
                Case ResponseType.ContactServerResponse
                    Return CType(Reader.ReadByte(), ContactServerResult)
                Case Else
                    Return ContactServerResult.Unavailable
            End Select
        Catch ex As Exception
            Return ContactServerResult.Unavailable
        End Try
    End Function

    ''' <summary>
    ''' Contacts the license server to perform various tasks outlines in the ProviderActivationRequestType enumerator.
    ''' </summary>
    ''' <param name="requestType">The ProviderActivationRequestType to process.</param>
    ''' <param name="serialNumber">The serial number of the VelmeNex program trying to perform the task.</param>
    ''' <param name="sitePrimaryKey">The primary key of the site attached to the VelmeNex license.</param>
    ''' <param name="outputText">Returns the text from the license server providing more information pertaining to the results from the license server.</param>
    ''' <param name="additionalParams">Various parameters used within the requestType perform the tasks.  All parameters needed will be outlined in the documentation.</param>
    ''' <returns>Returns the ProviderActivationResponseType that help identify what the state of the contact request is.  If the request was a success, the outputText should be checked (if needed) for the results of the request.</returns>
    ''' <remarks></remarks>
    Public Shared Function ContactActivationServer_Provider(requestType As ProviderActivationRequestTypeEnum, serialNumber As String, sitePrimaryKey As String, ByRef outputText As String, ByVal ParamArray additionalParams As String()) As ProviderActivationResponseType
        Return ContactActivationServer_Provider(SERVER1_PROVIDER, requestType, serialNumber, sitePrimaryKey, outputText, additionalParams)
    End Function

    ''' <summary>
    ''' Contacts the license server to perform various tasks outlines in the ProviderActivationRequestType enumerator.
    ''' </summary>
    ''' <param name="serverUrl">The license server URL.</param>
    ''' <param name="requestType">The ProviderActivationRequestType to process.</param>
    ''' <param name="serialNumber">The serial number of the VelmeNex program trying to perform the task.</param>
    ''' <param name="sitePrimaryKey">The primary key of the site attached to the VelmeNex license.</param>
    ''' <param name="outputText">Returns the text from the license server providing more information pertaining to the results from the license server.</param>
    ''' <param name="additionalParams">Various parameters used within the requestType perform the tasks.  All parameters needed will be outlined in the documentation.</param>
    ''' <returns>Returns the ProviderActivationResponseType that help identify what the state of the contact request is.  If the request was a success, the outputText should be checked (if needed) for the results of the request.</returns>
    ''' <remarks></remarks>
    Public Shared Function ContactActivationServer_Provider(serverUrl As String, requestType As ProviderActivationRequestTypeEnum, serialNumber As String, sitePrimaryKey As String, ByRef outputText As String, ByVal ParamArray additionalParams As String()) As ProviderActivationResponseType
        Dim tempResponse As ProviderActivationResponseType = ProviderActivationResponseType.Failed

        Dim GetRequest As System.Net.HttpWebRequest
        Dim GetResponse As System.Net.HttpWebResponse
        Dim GetStream As System.IO.Stream

        'setup the request
        GetRequest = CreatePlainTextRequest(serverUrl, Nothing)

        'setup the inbound output to be sent
        Dim outputRequest As Byte() = Provider_ContactServerRequest(requestType, serialNumber, sitePrimaryKey, additionalParams)
        Try
            'send the output offering up the outbound bytes to send
            GetRequest.ContentLength = outputRequest.Length
            GetRequest.GetRequestStream.Write(outputRequest, 0, outputRequest.Length)
            GetRequest.Timeout = 180000

            'request the response from the server
            GetResponse = GetRequest.GetResponse

            'get the response stream back from the server
            GetStream = GetResponse.GetResponseStream
            Dim reader As New System.IO.StreamReader(GetStream)
            Dim responseArray As String() = reader.ReadToEnd.Split(New String() {"|"}, StringSplitOptions.None)
            tempResponse = CType(Integer.Parse(responseArray(0)), ProviderActivationResponseType)
            outputText = responseArray(1)
            reader.Close()
            reader.Dispose()
        Catch ex As Exception
            tempResponse = ProviderActivationResponseType.Failed
            outputText = ex.Message
        End Try
        Return tempResponse
    End Function

    ''' <summary>
    ''' Sends a request to the license server requesting to remove the given queue keys.  This is used typically when the user requests to remove a queued activation key from their queue.
    ''' </summary>
    ''' <param name="serialNumber">The serial number of the VelmeNex program trying to perform the task.</param>
    ''' <param name="sitePrimaryKey">The primary key of the site attached to the VelmeNex license.</param>
    ''' <param name="queueKeys">The array of queue keys to be removed.</param>
    ''' <param name="outputText">Returns the text from the license server providing more information pertaining to the results from the license server.</param>
    ''' <returns>Returns the ProviderActivationResponseType that help identify what the state of the contact request is.  If the request was a success, the outputText should be checked (if needed) for the results of the request.</returns>
    ''' <remarks></remarks>
    Public Shared Function ContactActivationServer_Provider_ClearQueuedKeys(ByVal serialNumber As String, sitePrimaryKey As String, queueKeys As Integer(), ByRef outputText As String) As ProviderActivationResponseType
        Dim tempResponse As ProviderActivationResponseType = ProviderActivationResponseType.Failed
        Try
            'create a comma separated list of queue keys
            Dim keySet As String = String.Empty
            For Each key As Integer In queueKeys
                If Not String.IsNullOrEmpty(keySet) Then keySet &= ","
                keySet &= key.ToString
            Next
            tempResponse = ContactActivationServer_Provider_Version2(ProviderActivationRequestTypeEnum.ClearQueuedProviderKeys, serialNumber, sitePrimaryKey, outputText, keySet)
        Catch ex As Exception
            tempResponse = ProviderActivationResponseType.Failed
            outputText = ex.Message
        End Try
        Return tempResponse
    End Function

    ''' <summary>
    ''' Contacts the license server to perform various tasks outlines in the ProviderActivationRequestType enumerator.
    ''' </summary>
    ''' <param name="requestType">The ProviderActivationRequestType to process.</param>
    ''' <param name="serialNumber">The serial number of the VelmeNex program trying to perform the task.</param>
    ''' <param name="sitePrimaryKey">The primary key of the site attached to the VelmeNex license.</param>
    ''' <param name="outputText">Returns the text from the license server providing more information pertaining to the results from the license server.</param>
    ''' <param name="additionalParams">Various parameters used within the requestType perform the tasks.  All parameters needed will be outlined in the documentation.</param>
    ''' <returns>Returns the ProviderActivationResponseType that help identify what the state of the contact request is.  If the request was a success, the outputText should be checked (if needed) for the results of the request.</returns>
    ''' <remarks></remarks>
    Public Shared Function ContactActivationServer_Provider_Version2(requestType As ProviderActivationRequestTypeEnum, serialNumber As String, sitePrimaryKey As String, ByRef outputText As String, ByVal ParamArray additionalParams As String()) As ProviderActivationResponseType
        Return ContactActivationServer_Provider(SERVER1_PROVIDER_UPDATED, requestType, serialNumber, sitePrimaryKey, outputText, additionalParams)
    End Function

    ''' <summary>
    ''' Sends a deactivation request to the license server and is processed based on the response from the server.
    ''' </summary>
    ''' <param name="serialNumber">The serial number of the VelmeNex program trying to perform the task.</param>
    ''' <param name="sitePrimaryKey">The primary key of the site attached to the VelmeNex license.</param>
    ''' <param name="isLegacyKey">Is the key a legacy activation key or a request key.</param>
    ''' <param name="siteProviderpk">The domain object identifier of the provider on the specific site.</param>
    ''' <param name="providerKey">The provider key to be deactivated.</param>
    ''' <param name="outputText">Returns the text from the license server providing more information pertaining to the results from the license server.</param>
    ''' <returns>Returns the ProviderActivationResponseType that help identify what the state of the contact request is.  If the request was a success, the outputText should be checked (if needed) for the results of the request.</returns>
    ''' <remarks></remarks>
    Public Shared Function ContactActivationServer_Provider_Deactivate(serialNumber As String, sitePrimaryKey As String, isLegacyKey As Boolean, siteProviderpk As Integer, providerKey As String, ByRef outputText As String) As ProviderActivationResponseType
        Dim tempResponse As ProviderActivationResponseType = ProviderActivationResponseType.Failed
        Try
            tempResponse = ContactActivationServer_Provider_Version2(ProviderActivationRequestTypeEnum.DeactivationRequest, serialNumber, sitePrimaryKey, outputText, CBool(isLegacyKey).ToString, CInt(siteProviderpk).ToString, CStr(providerKey))
        Catch ex As Exception
            tempResponse = ProviderActivationResponseType.Failed
            outputText = ex.Message
        End Try
        Return tempResponse
    End Function

    ''' <summary>
    ''' Sends a provider lookup request to the license server to pull back the provider information on file with the license server.  This is typically done during the provider activation process.
    ''' </summary>
    ''' <param name="serialNumber">The serial number of the VelmeNex program trying to perform the task.</param>
    ''' <param name="sitePrimaryKey">The primary key of the site attached to the VelmeNex license.</param>
    ''' <param name="providerPrefix">The prefix of the provider.</param>
    ''' <param name="providerFirstName">The provider's first name.</param>
    ''' <param name="providerMiddleName">The provider's middle name  If the NPI set to 9999999999, the middle name will be held against the license server's records.</param>
    ''' <param name="providerLastName">The provider's last name.  If the NPI is set to 9999999999, the last name will be held against the license server's records.</param>
    ''' <param name="providerSuffix">The provider's suffix.</param>
    ''' <param name="providerNpi">The provider's NPI number.  If the NPI is set to 9999999999, the last name will be held against the license server's records.</param>
    ''' <param name="providerTempNpi">The provider's temporary NPI number.</param>
    ''' <param name="providerDiscipline">The provider's ProviderDiscipline type.</param>
    ''' <param name="outputText">Returns the text from the license server providing more information pertaining to the results from the license server.</param>
    ''' <returns>Returns the ProviderActivationResponseType that help identify what the state of the contact request is.  If the request was a success, the outputText should be checked (if needed) for the results of the request.</returns>
    ''' <remarks></remarks>
    Public Shared Function ContactActivationServer_Provider_Lookup(serialNumber As String, sitePrimaryKey As String, providerPrefix As String, providerFirstName As String, providerMiddleName As String, providerLastName As String, providerSuffix As String, providerNpi As String, providerTempNpi As String, providerDiscipline As ProviderDiscipline, ByRef outputText As String) As ProviderActivationResponseType
        Dim tempResponse As ProviderActivationResponseType = ProviderActivationResponseType.Failed
        Dim sendData As New DataTable("ProviderLookup")
        Try
            sendData.Columns.Add("Prefix", GetType(String))
            sendData.Columns.Add("FirstName", GetType(String))
            sendData.Columns.Add("MiddleName", GetType(String))
            sendData.Columns.Add("LastName", GetType(String))
            sendData.Columns.Add("Suffix", GetType(String))
            sendData.Columns.Add("Npi", GetType(String))
            sendData.Columns.Add("TempNpi", GetType(String))
            sendData.Columns.Add("Discipline", GetType(Integer))
            Dim dr As DataRow = sendData.NewRow
            dr.Item("Prefix") = providerPrefix
            dr.Item("FirstName") = providerFirstName
            dr.Item("MiddleName") = providerMiddleName
            dr.Item("LastName") = providerLastName
            dr.Item("Suffix") = providerSuffix
            dr.Item("Npi") = providerNpi
            dr.Item("TempNpi") = providerTempNpi
            dr.Item("Discipline") = CInt(providerDiscipline)
            sendData.Rows.Add(dr)

            tempResponse = ContactActivationServer_Provider_Version2(ProviderActivationRequestTypeEnum.ProviderLookup, serialNumber, sitePrimaryKey, outputText, ZennoRia.Tools.HttpBasics.DataTableToBase64(sendData))
        Catch ex As Exception
            tempResponse = ProviderActivationResponseType.Failed
            outputText = ex.Message
        End Try
        Return tempResponse
    End Function

    Public Shared Function ContactActivationServer_Provider_ProcessCreditCard(serialNumber As String, sitePrimaryKey As String, providerPrefix As String, providerFirstName As String, providerMiddleName As String, providerLastName As String, providerSuffix As String, providerNpi As String, providerTempNpi As String, providerDiscipline As ProviderDiscipline, providerActivationType As Integer, productsSelected As Integer(), visitingDays As Integer, creditCardPk As Integer, creditCardType As Integer, creditCardNameOnCard As String, creditCardExpMonth As Integer, creditCardExpYear As Integer, creditCardNumber As String, creditCardCvv2 As String, ByRef outputText As String) As ProviderActivationResponseType
        Dim tempResponse As ProviderActivationResponseType = ProviderActivationResponseType.Failed
        Dim sendData As New DataTable("ProviderSignUp")
        Try
            sendData.Columns.Add("Prefix", GetType(String))
            sendData.Columns.Add("FirstName", GetType(String))
            sendData.Columns.Add("MiddleName", GetType(String))
            sendData.Columns.Add("LastName", GetType(String))
            sendData.Columns.Add("Suffix", GetType(String))
            sendData.Columns.Add("Npi", GetType(String))
            sendData.Columns.Add("TempNpi", GetType(String))
            sendData.Columns.Add("Discipline", GetType(Integer))
            sendData.Columns.Add("ActivationType", GetType(Integer))
            sendData.Columns.Add("VisitingDays", GetType(Integer))
            sendData.Columns.Add("ProductsSelected", GetType(String))
            sendData.Columns.Add("CreditCardPk", GetType(Integer))
            sendData.Columns.Add("CreditCardType", GetType(Integer))
            sendData.Columns.Add("CreditCardNameOnCard", GetType(String))
            sendData.Columns.Add("CreditCardExpMonth", GetType(Integer))
            sendData.Columns.Add("CreditCardExpYear", GetType(Integer))
            sendData.Columns.Add("CreditCardNumber", GetType(String))
            sendData.Columns.Add("CreditCardCvv2", GetType(String))
            Dim dr As DataRow = sendData.NewRow
            dr.Item("Prefix") = providerPrefix
            dr.Item("FirstName") = providerFirstName
            dr.Item("MiddleName") = providerMiddleName
            dr.Item("LastName") = providerLastName
            dr.Item("Suffix") = providerSuffix
            dr.Item("Npi") = providerNpi
            dr.Item("TempNpi") = providerTempNpi
            dr.Item("Discipline") = CInt(providerDiscipline)
            dr.Item("ActivationType") = providerActivationType
            dr.Item("VisitingDays") = visitingDays
            Dim productString As String = String.Empty
            For Each prod As Integer In productsSelected
                If Not String.IsNullOrEmpty(productString) Then productString &= ","
                productString &= prod.ToString
            Next
            dr.Item("ProductsSelected") = productString
            dr.Item("CreditCardPk") = creditCardPk
            dr.Item("CreditCardType") = creditCardType
            dr.Item("CreditCardNameOnCard") = creditCardNameOnCard
            dr.Item("CreditCardExpMonth") = creditCardExpMonth
            dr.Item("CreditCardExpYear") = creditCardExpYear
            dr.Item("CreditCardNumber") = creditCardNumber
            dr.Item("CreditCardCvv2") = creditCardCvv2
            sendData.Rows.Add(dr)

            tempResponse = ContactActivationServer_Provider_Version2(ProviderActivationRequestTypeEnum.ProcessCreditCardAndActivate, serialNumber, sitePrimaryKey, outputText, ZennoRia.Tools.HttpBasics.DataTableToBase64(sendData))
        Catch ex As Exception
            tempResponse = ProviderActivationResponseType.Failed
            outputText = ex.Message
        End Try
        Return tempResponse
    End Function

    ''' <summary>
    ''' Sends a provider check-in request to the server to verify that the provider exists and is active according to the license server.  This is done during the provider check-in process immediately after the license passes the initial validation.
    ''' </summary>
    ''' <param name="serialNumber">The serial number of the VelmeNex program trying to perform the task.</param>
    ''' <param name="sitePrimaryKey">The primary key of the site attached to the VelmeNex license.</param>
    ''' <param name="siteProviderPk">The site provider database key technically the activations_siteproviders_pk value in the table.</param>
    ''' <param name="checkInDate">The date for the check in.</param>
    ''' <param name="localIpAddress">The local workstation's IPv4 address.</param>
    ''' <param name="localMachineName">The local workstation's machine name.</param>
    ''' <param name="offlineValueCount">The amount of days of giveners left with the provider.</param>
    ''' <param name="outputText">Returns the text from the license server providing more information pertaining to the results from the license server.</param>
    ''' <returns>Returns the ProviderActivationResponseType that help identify what the state of the contact request is.  If the request was a success, the outputText should be checked (if needed) for the results of the request.</returns>
    ''' <remarks></remarks>
    Public Shared Function ContactActivationServer_Provider_ProviderCheckIn(serialNumber As String, sitePrimaryKey As String, siteProviderPk As Integer, checkInDate As DateTime, localIpAddress As String, localMachineName As String, offlineValueCount As Integer, ByRef outputText As String) As ProviderActivationResponseType
        Dim tempResponse As ProviderActivationResponseType = ProviderActivationResponseType.Failed
        Try
            tempResponse = ContactActivationServer_Provider_Version2(ProviderActivationRequestTypeEnum.ProviderCheckIn, serialNumber, sitePrimaryKey, outputText, siteProviderPk, checkInDate.ToString("MM/dd/yyyy"), localIpAddress, localMachineName, CInt(offlineValueCount))
        Catch ex As Exception
            tempResponse = ProviderActivationResponseType.Failed
            outputText = ex.Message
        End Try
        Return tempResponse
    End Function

    ''' <summary>
    ''' Sends a request to the server to see if there are any queued activation keys that have not yet been activated.  These activations would come from password resets that were pushed prior to the client being activated with the license server.
    ''' </summary>
    ''' <param name="serialNumber">The serial number of the VelmeNex program trying to perform the task.</param>
    ''' <param name="sitePrimaryKey">The primary key of the site attached to the VelmeNex license.</param>
    ''' <param name="siteProviderPks">The array of SiteProvider primary keys technically the activations_siteproviders_pk value in the table for the check in provider and any attached providers.</param>
    ''' <param name="providerKeys">The array of provider keys attached to the site.  This same order should match the siteProviderPks array order.</param>
    ''' <param name="outputText">Returns the text from the license server providing more information pertaining to the results from the license server.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ContactActivationServer_Provider_RequestQueuedActivationKeys(serialNumber As String, sitePrimaryKey As String, siteProviderPks() As Integer, providerKeys() As String, ByRef outputText As String) As ProviderActivationResponseType
        Dim tempResponse As ProviderActivationResponseType = ProviderActivationResponseType.Failed
        Try
            Dim providerPkList As String = String.Empty
            Dim providerKeyList As String = String.Empty
            For Each providerPk As Integer In siteProviderPks
                If Not String.IsNullOrEmpty(providerPkList) Then providerPkList &= ","
                providerPkList &= providerPk.ToString
            Next
            For Each providerKey As String In providerKeys
                If Not String.IsNullOrEmpty(providerKeyList) Then providerKeyList &= ","
                providerKeyList &= providerKey
            Next
            tempResponse = ContactActivationServer_Provider_Version2(ProviderActivationRequestTypeEnum.RequestQueuedActivationKeys, serialNumber, sitePrimaryKey, outputText, providerPkList, providerKeyList)
        Catch ex As Exception
            tempResponse = ProviderActivationResponseType.Failed
            outputText = ex.Message
        End Try
        Return tempResponse
    End Function

    ''' <summary>
    ''' Sends a request to the license server to reconnect a site provider's account.
    ''' </summary>
    ''' <param name="serialNumber">The serial number of the VelmeNex program trying to perform the task.</param>
    ''' <param name="sitePrimaryKey">The primary key of the site attached to the VelmeNex license.</param>
    ''' <param name="npiNumber">The NPI number for the site provider.</param>
    ''' <param name="siteProviderpk">The site provider database key technically the activations_siteproviders_pk value in the table.</param>
    ''' <param name="outputText">Returns the text from the license server providing more information pertaining to the results from the license server.</param>
    ''' <returns>Returns the ProviderActivationResponseType that help identify what the state of the contact request is.  If the request was a success, the outputText should be checked (if needed) for the results of the request.</returns>
    ''' <remarks></remarks>
    Public Shared Function ContactActivationServer_Provider_ReconnectSubscription(serialNumber As String, sitePrimaryKey As String, npiNumber As String, siteProviderpk As Integer, ByRef outputText As String) As ProviderActivationResponseType
        Dim tempResponse As ProviderActivationResponseType = ProviderActivationResponseType.Failed
        Try
            tempResponse = ContactActivationServer_Provider_Version2(ProviderActivationRequestTypeEnum.ReconnectSubscription, serialNumber, sitePrimaryKey, outputText, siteProviderpk.ToString, npiNumber)
        Catch ex As Exception
            tempResponse = ProviderActivationResponseType.Failed
            outputText = ex.Message
        End Try
        Return tempResponse
    End Function

    ''' <summary>
    ''' Sends a request to the license server to get a list of the rates and products for the specified provider group based on the ProviderGroupDiscipline of the site.
    ''' </summary>
    ''' <param name="serialNumber">The serial number of the VelmeNex program trying to perform the task.</param>
    ''' <param name="sitePrimaryKey">The primary key of the site attached to the VelmeNex license.</param>
    ''' <param name="providerActivationType">The activationsProviderType that needs to be queried. </param>
    ''' <param name="discipline">The site's ProviderGroupDiscipline value.</param>
    ''' <param name="outputText">Returns the text from the license server providing more information pertaining to the results from the license server.</param>
    ''' <returns>Returns the ProviderActivationResponseType that help identify what the state of the contact request is.  If the request was a success, the outputText should be checked (if needed) for the results of the request.</returns>
    ''' <remarks></remarks>
    Public Shared Function ContactActivationServer_Provider_GetRatesAndProducts(serialNumber As String, sitePrimaryKey As String, providerActivationType As Integer, discipline As ProviderDiscipline, ByRef outputText As String) As ProviderActivationResponseType
        Dim tempResponse As ProviderActivationResponseType = ProviderActivationResponseType.Failed
        Dim sendData As New DataTable("ProviderRates")
        Try
            sendData.Columns.Add("SitePrimaryKey", GetType(String))
            sendData.Columns.Add("ProviderType", GetType(Integer))
            sendData.Columns.Add("Discipline", GetType(Integer))

            Dim dr As DataRow = sendData.NewRow
            dr.Item("SitePrimaryKey") = sitePrimaryKey
            dr.Item("ProviderType") = providerActivationType
            dr.Item("Discipline") = CInt(discipline)
            sendData.Rows.Add(dr)

            tempResponse = ContactActivationServer_Provider_Version2(ProviderActivationRequestTypeEnum.ProviderRatesRequest, serialNumber, sitePrimaryKey, outputText, ZennoRia.Tools.HttpBasics.DataTableToBase64(sendData))
        Catch ex As Exception
            tempResponse = ProviderActivationResponseType.Failed
            outputText = ex.Message
        End Try
        Return tempResponse
    End Function

    ''' <summary>
    ''' Sends a request to the license server to unsubscribe the given site provider login.  This is typically done during the check-in process of a single provider in the doctors office.
    ''' </summary>
    ''' <param name="serialNumber">The serial number of the VelmeNex program trying to perform the task.</param>
    ''' <param name="sitePrimaryKey">The primary key of the site attached to the VelmeNex license.</param>
    ''' <param name="unsubscribeSiteProviderPk">The site provider database key technically the activations_siteproviders_pk value in the table for the provider to be unsubscribed.</param>
    ''' <param name="newPrimaryProviderPk">The site provider database key technically the activations_siteproviders_pk value in the table for the provider to be check-in and made primary on the license.</param>
    ''' <param name="outputText">Returns the text from the license server providing more information pertaining to the results from the license server.</param>
    ''' <returns>Returns the ProviderActivationResponseType that help identify what the state of the contact request is.  If the request was a success, the outputText should be checked (if needed) for the results of the request.</returns>
    ''' <remarks></remarks>
    Public Shared Function ContactActivationServer_Provider_Unsubscribe(serialNumber As String, sitePrimaryKey As String, unsubscribeSiteProviderPk As Integer, newPrimaryProviderPk As Integer, ByRef outputText As String) As ProviderActivationResponseType
        Dim tempResponse As ProviderActivationResponseType = ProviderActivationResponseType.Failed
        Try
            tempResponse = ContactActivationServer_Provider_Version2(ProviderActivationRequestTypeEnum.ProviderUnsubscribe, serialNumber, sitePrimaryKey, outputText, unsubscribeSiteProviderPk.ToString, newPrimaryProviderPk.ToString)
        Catch ex As Exception
            tempResponse = ProviderActivationResponseType.Failed
            outputText = ex.Message
        End Try
        Return tempResponse
    End Function

    ''' <summary>
    ''' Sends a request to the license server to update the given NPI number for the site provider selected.
    ''' </summary>
    ''' <param name="serialNumber">The serial number of the VelmeNex program trying to perform the task.</param>
    ''' <param name="sitePrimaryKey">The primary key of the site attached to the VelmeNex license.</param>
    ''' <param name="siteProviderPk">The site provider database key technically the activations_siteproviders_pk value in the table.</param>
    ''' <param name="activationsProvidersPk">The activations_providers.activations_providers_pk value to send to the license server.</param>
    ''' <param name="newNPI">The new NPI number to be used for the provider pass on to the license server.</param>
    ''' <param name="outputText">Returns the text from the license server providing more information pertaining to the results from the license server.</param>
    ''' <returns>Returns the ProviderActivationResponseType that help identify what the state of the contact request is.  If the request was a success, the outputText should be checked (if needed) for the results of the request.</returns>
    ''' <remarks></remarks>
    Public Shared Function ContactActivationServer_Provider_UpdateNPI(serialNumber As String, sitePrimaryKey As String, siteProviderPk As Integer, activationsProvidersPk As Integer, newNPI As String, ByRef outputText As String) As ProviderActivationResponseType
        Dim tempResponse As ProviderActivationResponseType = ProviderActivationResponseType.Failed
        Try
            tempResponse = ContactActivationServer_Provider_Version2(ProviderActivationRequestTypeEnum.UpdateProviderNPI, serialNumber, sitePrimaryKey, outputText, siteProviderPk.ToString, activationsProvidersPk.ToString, newNPI)
        Catch ex As Exception
            tempResponse = ProviderActivationResponseType.Failed
            outputText = ex.Message
        End Try
        Return tempResponse
    End Function

    ''' <summary>
    ''' Tests the server handler at the specified server returning the message back to the calling party.  Used for troubleshooting purposes.
    ''' </summary>
    ''' <returns>Returns the test result.</returns>
    ''' <remarks></remarks>
    Public Shared Function ContactTestHandler() As String
        Dim result As String = String.Empty
        Dim GetRequest As System.Net.HttpWebRequest
        Dim GetResponse As System.Net.HttpWebResponse
        Dim GetStream As System.IO.Stream

        'setup the request
        GetRequest = ActivationClient.CreatePlainTextRequest(SERVER1_PROVIDER, Nothing)

        'setup the inbound output to be sent
        Dim outputRequest As Byte() = System.Text.Encoding.ASCII.GetBytes("This is a test message...")
        Try
            'send the output offering up the outbound bytes to send

            GetRequest.ContentLength = outputRequest.Length
            GetRequest.GetRequestStream.Write(outputRequest, 0, outputRequest.Length)

            'request the response from the server
            GetResponse = GetRequest.GetResponse

            'get the response stream back from the server
            GetStream = GetResponse.GetResponseStream
            Dim reader As New System.IO.StreamReader(GetStream)
            result = reader.ReadToEnd
            reader.Close()
            reader.Dispose()
        Catch ex As Exception
            result = ex.Message
        End Try
        Return result
    End Function

    Public Shared Function GetActivatableItemsBySite(ByVal sitePk As Integer, ByVal Serial As String, ByVal MacAddress As String, ByVal ComputerName As String, Optional ByVal urlOverride As String = Nothing) As List(Of ActivatableItem)
        Dim WebRequest As Net.HttpWebRequest
        Dim WebResponse As Net.HttpWebResponse = Nothing
        Dim PostData As New IO.MemoryStream
        Dim Writer As New BinaryWriter(PostData)
        Dim tempList As New List(Of ActivatableItem)
        Writer.Write(CByte(RequestType.ActivatableItemsRequestBySite))
        Writer.Write(sitePk)
        Writer.Write(Serial)
        Writer.Write(MacAddress)
        Writer.Write(ComputerName)
        If urlOverride IsNot Nothing Then
            WebRequest = CreateRequest(urlOverride, Net.WebRequest.GetSystemWebProxy, PostData)
        Else
            WebRequest = CreateRequest(GetActivationServerUrl(80), Net.WebRequest.GetSystemWebProxy, PostData)
        End If
        Try
            WebResponse = WebRequest.GetResponse
        Catch ex As Exception
            Throw ex
        End Try
        Dim ResponseData As New IO.MemoryStream
        Dim x As Integer = 0
        While x < WebResponse.ContentLength
            Dim buf(&H1FFF) As Byte
            Dim bytesRead As Integer = WebResponse.GetResponseStream.Read(buf, 0, &H2000)
            ResponseData.Write(buf, 0, bytesRead)
            x += bytesRead
        End While
        ResponseData.Seek(0, SeekOrigin.Begin)
        Dim Reader As New BinaryReader(ResponseData)
        Select Case CType(Reader.ReadByte(), ResponseType)
            Case ResponseType.ActivatableItemsResonse
                Return ActivatableItem.ReadList(Reader)
            Case Else
                Throw New Exception(Reader.ReadString)
        End Select
    End Function

    Public Shared Function GetActivatableItems(ByVal Email As String, ByVal Password As String, ByVal Serial As String, ByVal MacAddress As String, ByVal ComputerName As String) As List(Of ActivatableItem)
        Dim WebRequest As Net.HttpWebRequest
        Dim WebResponse As Net.HttpWebResponse = Nothing
        Dim PostData As New IO.MemoryStream
        Dim Writer As New BinaryWriter(PostData)
        Dim tempList As New List(Of ActivatableItem)
        Writer.Write(CByte(RequestType.ActivatableItemsRequest))
        Writer.Write(Email)
        Writer.Write(Password)
        Writer.Write(Serial)
        Writer.Write(MacAddress)
        Writer.Write(ComputerName)
        WebRequest = CreateRequest(GetActivationServerUrl(80), Net.WebRequest.GetSystemWebProxy, PostData)
        Try
            WebResponse = WebRequest.GetResponse
        Catch ex As Exception
            Throw ex
        End Try
        Dim ResponseData As New IO.MemoryStream
        Dim x As Integer = 0
        While x < WebResponse.ContentLength
            Dim buf(&H1FFF) As Byte
            Dim bytesRead As Integer = WebResponse.GetResponseStream.Read(buf, 0, &H2000)
            ResponseData.Write(buf, 0, bytesRead)
            x += bytesRead
        End While
        ResponseData.Seek(0, SeekOrigin.Begin)
        Dim Reader As New BinaryReader(ResponseData)
        Select Case CType(Reader.ReadByte(), ResponseType)
            Case ResponseType.ActivatableItemsResonse
                Return ActivatableItem.ReadList(Reader)
            Case Else
                Throw New Exception(Reader.ReadString)
        End Select
    End Function

    ''' <summary>
    ''' Sends a request to ensure the server is up and running and communicating with the license server.
    ''' </summary>
    ''' <param name="serialNumber">Not used, just hand in an empty string.</param>
    ''' <param name="sitePrimaryKey">The site primary key of the site attached to the VelmeNex license.</param>
    ''' <param name="outputText">Returns the text from the license server sharing the response back from the server.</param>
    ''' <returns>Returns the ProviderActivationResponseType that help identify what the state of the contact request is.  If the request was a success, the outputText should be checked (if needed) for the results of the request.</returns>
    ''' <remarks></remarks>
    Public Shared Function IsServerAccessible(serialNumber As String, sitePrimaryKey As String, ByRef outputText As String) As ProviderActivationResponseType
        Dim tempResponse As ProviderActivationResponseType = ProviderActivationResponseType.Failed
        Try
            tempResponse = ContactActivationServer_Provider_Version2(ProviderActivationRequestTypeEnum.ServerVerification, serialNumber, sitePrimaryKey, outputText)
        Catch ex As Exception
            tempResponse = ProviderActivationResponseType.Failed
            outputText = ex.Message
        End Try
        Return tempResponse
    End Function

#End Region
#Region "Public Shared Functions - activation"

    Public Overloads Shared Sub RequestActivation(ByVal Email As String, ByVal Password As String, ByVal Serial As String, ByVal MacAddress As String, ByVal ComputerName As String, ByVal SelectedItems As List(Of ActivatableItem))
        RequestActivation(Email, Password, Serial, MacAddress, ComputerName, SelectedItems, True)
    End Sub

    Public Overloads Shared Function RequestActivation(ByVal Email As String, ByVal Password As String, ByVal Serial As String, ByVal MacAddress As String, ByVal ComputerName As String, ByVal SelectedItems As List(Of ActivatableItem), ByVal InstallLicense As Boolean) As Byte()
        Dim WebRequest As Net.HttpWebRequest
        Dim WebResponse As Net.HttpWebResponse = Nothing
        Dim PostData As New IO.MemoryStream
        Dim Writer As New BinaryWriter(PostData)
        Writer.Write(CByte(RequestType.ActivationRequest))
        Writer.Write(Email)
        Writer.Write(Password)
        Writer.Write(Serial)
        Writer.Write(MacAddress)
        Writer.Write(ComputerName)
        ActivatableItem.WriteList(SelectedItems, Writer)
        WebRequest = CreateRequest(GetActivationServerUrl(80), Net.WebRequest.GetSystemWebProxy, PostData)
        Try
            WebResponse = WebRequest.GetResponse
        Catch ex As Exception
            Throw ex
        End Try
        Dim ResponseData As New IO.MemoryStream
        Dim x As Integer = 0
        While x < WebResponse.ContentLength
            Dim buf(8191) As Byte
            Dim bytesRead As Integer = WebResponse.GetResponseStream.Read(buf, 0, &H2000)
            ResponseData.Write(buf, 0, bytesRead)
            x += bytesRead
        End While
        ResponseData.Seek(0, SeekOrigin.Begin)
        Dim Reader As New BinaryReader(ResponseData)
        Select Case CType(Reader.ReadByte(), ResponseType)
            Case ResponseType.ActivationResponse
                Dim LicenseFileContents() As Byte = Reader.ReadBytes(Reader.ReadInt32)
                If InstallLicense Then
                    InstallLicenseFile(LicenseFileContents)
                    Return Nothing
                Else
                    Return LicenseFileContents
                End If
            Case Else
                Throw New Exception(Reader.ReadString)
        End Select
    End Function

    Public Shared Function RequestActivationFileBySite(ByVal sitePk As Integer, ByVal Serial As String, ByVal MacAddress As String, ByVal ComputerName As String) As Byte()
        Dim WebRequest As Net.HttpWebRequest
        Dim WebResponse As Net.HttpWebResponse = Nothing
        Dim PostData As New IO.MemoryStream
        Dim Writer As New BinaryWriter(PostData)
        Dim url As String = ActivationClient.GetActivationServerUrl(80)
        'another call gets the activatable items by site first;
        'this provides the system with a better chance of finding a web service that is accessible and allowing the
        'end of this to connect to the service
        Dim itemList As List(Of ActivatableItem)
        Try
            itemList = ActivationClient.GetActivatableItemsBySite(sitePk, Serial, MacAddress, ComputerName, url)
            If itemList.Count = 0 Then
                Throw New Exception("The requested site could not be located")
            End If
        Catch ex As Exception
            Throw ex
        End Try

        Writer.Write(CByte(RequestType.ActivationFileDownloadRequest))
        Writer.Write(sitePk)
        Writer.Write(Serial)
        Writer.Write(MacAddress)
        Writer.Write(ComputerName)
        ActivatableItem.WriteList(itemList, Writer)
        WebRequest = CreateRequest(url, Net.WebRequest.GetSystemWebProxy, PostData)
        Try
            WebResponse = WebRequest.GetResponse
        Catch ex As Exception
            Throw ex
        End Try
        Dim ResponseData As New IO.MemoryStream
        Dim x As Integer = 0
        While x < WebResponse.ContentLength
            Dim buf(8191) As Byte
            Dim bytesRead As Integer = WebResponse.GetResponseStream.Read(buf, 0, &H2000)
            ResponseData.Write(buf, 0, bytesRead)
            x += bytesRead
        End While
        ResponseData.Seek(0, SeekOrigin.Begin)
        Dim Reader As New BinaryReader(ResponseData)
        Select Case CType(Reader.ReadByte(), ResponseType)
            Case ResponseType.ActivationResponse
                Return Reader.ReadBytes(Reader.ReadInt32)
            Case Else
                Throw New Exception(Reader.ReadString)
        End Select
    End Function

    Public Overloads Shared Sub RequestDeactivation()
        RequestDeactivation(False)
    End Sub

    Public Overloads Shared Sub RequestDeactivation(ByVal isExpired As Boolean)
        Dim WebRequest As Net.HttpWebRequest
        Dim WebResponse As Net.HttpWebResponse = Nothing
        Dim PostData As New IO.MemoryStream
        Dim Writer As New BinaryWriter(PostData)
        Dim macFound As Boolean = False
        If isExpired Then
            Writer.Write(CByte(RequestType.DeactivationRequestExpired))
        Else
            Writer.Write(CByte(RequestType.DeactivationRequest))
        End If
        Writer.Write(String.Empty)
        Writer.Write(String.Empty)
        Writer.Write(LicenseInfo.GetString("Common_SerialNumber", String.Empty))
        For Each interf As Net.NetworkInformation.NetworkInterface In Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces
            If ZennoRia.Tools.Common.IsValidInterfaceType(interf) AndAlso ZennoRia.Security.Cryptography.MD5Methods.CreateMD5HashHex(interf.GetPhysicalAddress.ToString).Equals(LicenseInfo.GetString("Common_RegistrationKey", String.Empty)) Then
                Writer.Write(interf.GetPhysicalAddress.ToString)
                macFound = True
                Exit For
            End If
        Next
        If Not macFound Then Writer.Write("000000000000")
        Writer.Write(My.Computer.Name)
        WebRequest = CreateRequest(GetActivationServerUrl(80), Net.WebRequest.GetSystemWebProxy, PostData)
        If isExpired Then
            WebRequest.Timeout = 7000
        End If
        Try
            WebResponse = WebRequest.GetResponse
        Catch ex As Exception
            Throw ex
        End Try
        Dim ResponseData As New IO.MemoryStream
        Dim x As Integer = 0
        While x < WebResponse.ContentLength
            Dim buf(8191) As Byte
            Dim bytesRead As Integer = WebResponse.GetResponseStream.Read(buf, 0, &H2000)
            ResponseData.Write(buf, 0, bytesRead)
            x += bytesRead
        End While
        ResponseData.Seek(0, SeekOrigin.Begin)
        Dim Reader As New BinaryReader(ResponseData)
        Select Case CType(Reader.ReadByte(), ResponseType)
            Case ResponseType.DeactivationResponse
                If Reader.ReadBoolean Then
                    UninstallLicenseFile()
                Else
                    Throw New Exception("Could not deactivate.")
                End If
            Case Else
                Throw New Exception(Reader.ReadString)
        End Select
    End Sub

#End Region

    Public Class ActivatableItem

        Private _Name As String
        Private _Description As String
        Private _IsSite As Boolean
        Private _PrimaryKey As Integer

        Public Sub New(ByVal Name As String, ByVal Description As String, ByVal IsSite As Boolean, ByVal PrimaryKey As Integer)
            _Name = Name
            _Description = Description
            _IsSite = IsSite
            _PrimaryKey = PrimaryKey
        End Sub

        Public ReadOnly Property Name() As String
            Get
                Return _Name
            End Get
        End Property

        Public ReadOnly Property Description() As String
            Get
                Return _Description
            End Get
        End Property

        Public ReadOnly Property IsSite() As Boolean
            Get
                Return _IsSite
            End Get
        End Property

        Public ReadOnly Property PrimaryKey() As Integer
            Get
                Return _PrimaryKey
            End Get
        End Property

        Public Overloads Function Equals(ByVal OtherItem As ActivatableItem) As Boolean
            Return OtherItem IsNot Nothing AndAlso _Name = OtherItem.Name AndAlso _Description = OtherItem.Description AndAlso _IsSite = OtherItem.IsSite AndAlso _PrimaryKey = OtherItem.PrimaryKey
        End Function

        Public Overrides Function Equals(ByVal OtherItem As Object) As Boolean
            Return Me.Equals(CType(OtherItem, ActivatableItem))
        End Function

        Public Shared Function ReadList(ByVal Reader As BinaryReader) As List(Of ActivatableItem)
            Dim temp As New List(Of ActivatableItem)
            For x As Integer = 0 To Reader.ReadInt32 - 1
                temp.Add(New ActivatableItem(Reader.ReadString, Reader.ReadString, Reader.ReadBoolean, Reader.ReadInt32))
            Next
            Return temp
        End Function

        Public Shared Sub WriteList(ByVal ItemList As List(Of ActivatableItem), ByVal Writer As BinaryWriter)
            Writer.Write(ItemList.Count)
            For Each Item As ActivatableItem In ItemList
                Writer.Write(Item.Name)
                Writer.Write(Item.Description)
                Writer.Write(Item.IsSite)
                Writer.Write(Item.PrimaryKey)
            Next
        End Sub
    End Class
End Class
