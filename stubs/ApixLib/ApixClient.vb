' Stand-in for ApixLib, the client library of the e-invoice operator's web service, with the
' members the program calls (fApixRegistration, fApixSendInvoices). The operator's service can't
' be had here, so this client does the service's work locally, in its data folder: the folder
' named by the environment variable APIX_STANDIN_DIR, else ApixStandIn under the user's local
' application data.
' - RetrieveTransferID opens the account of a business ID and user: the first call registers the
'   password, later calls must give the same one. Empty input or a wrong password is refused
'   (Nothing). Unique company ID, transfer ID and transfer key are derived from the input with
'   SHA-256, so the same input always gives the same answer.
' - Each account is a file accounts/<UniqueCompanyID>.txt of Key=Value lines. Bought counts the
'   stamps bought, Spent those used, and the balance is Bought - Spent. Nothing here sells stamps:
'   a new account has none, and only a change to Bought in that file (a test's own step) credits it.
' - Prices are in stamps, from the table below: a message of its type plus each letter page.
' - SendInvoiceZip checks the credentials and the zip, charges the balance (refusing a send that
'   the balance doesn't cover) and keeps the zip in outbox/<TransferID>/.
' - RegistrationAddress and WebshopAddress are local pages written into the data folder; the
'   webshop page lists each account's balance and the zips it has sent.
Imports System.IO.Compression
Imports System.Security.Cryptography
Imports System.Text
Imports System.Text.RegularExpressions

Public Class ApixClient

    Public Enum eServiceMode
        Production
    End Enum

    Public Enum eIdentifierQualifier
        FinnishVAT
    End Enum

    Public Enum eMessageType
        Invoice
    End Enum

    ''' <summary>One sender and receiver pair to price, with the letter pages sent between them.</summary>
    Public Class PricingInfoPair
        Public Property SenderID As String
        Public Property ReceiverID As String
        Public Property MessageType As eMessageType
        Public Property LetterPages As Integer
    End Class

    ' Price table, in stamps: a message of each type, and each letter page on top of it.
    Private Shared ReadOnly MessagePrices As New Dictionary(Of eMessageType, Decimal) From {{eMessageType.Invoice, 1D}}
    Private Const PagePrice As Decimal = 0.5D

    Private Shared m_eServiceMode As eServiceMode = eServiceMode.Production

    Public Shared Sub SetServiceMode(ByVal e As eServiceMode)
        m_eServiceMode = e
    End Sub

    Public Shared ReadOnly Property RegistrationAddress As String
        Get
            Dim strPage As String = Path.Combine(DataFolder(), "registration.html")
            File.WriteAllText(strPage, "<html><body><h1>E-invoice operator (local stand-in)</h1>" &
                "<p>No registration is needed: activating with a user ID and a password opens the account, " &
                "and later activations must give the same password.</p>" &
                "<p>Data folder: " & Net.WebUtility.HtmlEncode(DataFolder()) & "</p></body></html>", Encoding.UTF8)
            Return New Uri(strPage).AbsoluteUri
        End Get
    End Property

    Public Shared ReadOnly Property WebshopAddress As String
        Get
            Dim sb As New StringBuilder("<html><body><h1>E-invoice stamps (local stand-in)</h1><p>Stamps can't be bought here.</p>")
            For Each strFile As String In Directory.GetFiles(AccountFolder(), "*.txt")
                Dim oAccount As Dictionary(Of String, String) = ReadAccount(strFile)
                sb.Append("<h2>" & Net.WebUtility.HtmlEncode(oAccount("BusinessID") & " / " & oAccount("UserID")) & "</h2>")
                sb.Append("<p>Bought " & oAccount("Bought") & ", spent " & oAccount("Spent") & ", balance " &
                          Balance(oAccount).ToString(CultureInfo.InvariantCulture) & "</p><ul>")
                Dim strOutbox As String = Path.Combine(DataFolder(), "outbox", oAccount("TransferID"))
                If Directory.Exists(strOutbox) Then
                    For Each strZip As String In Directory.GetFiles(strOutbox)
                        sb.Append("<li>" & Net.WebUtility.HtmlEncode(Path.GetFileName(strZip)) & "</li>")
                    Next
                End If
                sb.Append("</ul>")
            Next
            sb.Append("</body></html>")
            Dim strPage As String = Path.Combine(DataFolder(), "webshop.html")
            File.WriteAllText(strPage, sb.ToString, Encoding.UTF8)
            Return New Uri(strPage).AbsoluteUri
        End Get
    End Property

    ''' <summary>
    ''' Opens the account of the business ID and user. Returns Nothing when an input is empty or
    ''' the password differs from the one the account was opened with.
    ''' </summary>
    Public Shared Function RetrieveTransferID(ByVal strBusinessID As String, ByVal eQualifier As eIdentifierQualifier, ByVal strUserID As String, ByVal strPassword As String) As TransferInformation
        strBusinessID = If(strBusinessID, "").Trim.ToUpperInvariant
        strUserID = If(strUserID, "").Trim.ToLowerInvariant
        If strBusinessID = "" OrElse strUserID = "" OrElse If(strPassword, "") = "" Then Return Nothing

        Dim strUniqueCompanyID As String = New Guid(Hash("company", eQualifier.ToString, strBusinessID, strUserID).Take(16).ToArray).ToString
        Dim strPasswordHash As String = ToHex(Hash("password", strUniqueCompanyID, strPassword), 32)
        Dim strFile As String = Path.Combine(AccountFolder(), strUniqueCompanyID & ".txt")
        Dim oAccount As Dictionary(Of String, String)

        If File.Exists(strFile) Then
            oAccount = ReadAccount(strFile)
            If oAccount("PasswordHash") <> strPasswordHash Then Return Nothing
        Else
            oAccount = New Dictionary(Of String, String) From {
                {"BusinessID", strBusinessID}, {"UserID", strUserID}, {"UniqueCompanyID", strUniqueCompanyID},
                {"TransferID", ToHex(Hash("transferid", strUniqueCompanyID), 8)},
                {"TransferKey", ToHex(Hash("transferkey", strUniqueCompanyID, strPassword), 16)},
                {"PasswordHash", strPasswordHash}, {"Bought", "0"}, {"Spent", "0"}}
            WriteAccount(strFile, oAccount)
        End If

        Return New TransferInformation With {.TransferID = oAccount("TransferID"), .TransferKey = oAccount("TransferKey"), .UniqueCompanyID = strUniqueCompanyID}
    End Function

    ''' <summary>The stamp balance of the account, or Nothing for an unknown account.</summary>
    Public Shared Function GetSaldo(ByVal strUniqueCompanyID As String) As Decimal?
        Dim strFile As String = Path.Combine(AccountFolder(), If(strUniqueCompanyID, "") & ".txt")
        If If(strUniqueCompanyID, "") = "" OrElse Not File.Exists(strFile) Then Return Nothing
        Return Balance(ReadAccount(strFile))
    End Function

    ''' <summary>
    ''' The price in stamps of sending the pairs: each pair as one message of its type plus its
    ''' letter pages. Nothing when the credentials are not an account's.
    ''' </summary>
    Public Shared Function PricingInfo(ByVal strTransferID As String, ByVal strTransferKey As String, ByVal lst As List(Of PricingInfoPair)) As Decimal?
        If FindAccountFile(strTransferID, strTransferKey) Is Nothing Then Return Nothing
        Return lst.Sum(Function(p) MessagePrices(p.MessageType) + PagePrice * Math.Max(0, p.LetterPages))
    End Function

    ''' <summary>
    ''' Sends one Finvoice zip (the invoice XML with its PDF image): charges one invoice message
    ''' plus the pages of the PDFs and keeps a copy of the zip in the account's outbox.
    ''' </summary>
    Public Shared Sub SendInvoiceZip(ByVal strTransferID As String, ByVal strTransferKey As String, ByVal strZipFile As String)
        Dim strAccountFile As String = FindAccountFile(strTransferID, strTransferKey)
        If strAccountFile Is Nothing Then Throw New UnauthorizedAccessException("Unknown transfer ID or key")

        Dim iPages As Integer = 0
        Using oZip As ZipArchive = ZipFile.OpenRead(strZipFile)
            If Not oZip.Entries.Any(Function(z) z.Name.EndsWith(".xml", StringComparison.OrdinalIgnoreCase)) Then
                Throw New InvalidDataException("The zip holds no invoice XML: " & strZipFile)
            End If
            For Each oEntry In oZip.Entries.Where(Function(z) z.Name.EndsWith(".pdf", StringComparison.OrdinalIgnoreCase))
                Using oReader As New StreamReader(oEntry.Open, Encoding.GetEncoding(28591))
                    ' Each page object of a PDF carries "/Type /Page"; the page tree's is "/Pages".
                    iPages += Regex.Matches(oReader.ReadToEnd, "/Type\s*/Page(?![a-zA-Z])").Count
                End Using
            Next
        End Using

        Dim oAccount As Dictionary(Of String, String) = ReadAccount(strAccountFile)
        Dim dPrice As Decimal = MessagePrices(eMessageType.Invoice) + PagePrice * iPages
        If Balance(oAccount) < dPrice Then
            Throw New InvalidOperationException("The stamp balance " & Balance(oAccount).ToString(CultureInfo.InvariantCulture) &
                                                " does not cover the price " & dPrice.ToString(CultureInfo.InvariantCulture))
        End If

        ' The program builds its paths with "\", so the zip's own name follows the last separator of either kind.
        Dim strOutbox As String = Path.Combine(DataFolder(), "outbox", strTransferID)
        Directory.CreateDirectory(strOutbox)
        File.Copy(strZipFile, Path.Combine(strOutbox, Now.ToString("yyyyMMddHHmmssfff") & "_" & strZipFile.Split("/"c, "\"c).Last))

        oAccount("Spent") = (Dec(oAccount("Spent")) + dPrice).ToString(CultureInfo.InvariantCulture)
        WriteAccount(strAccountFile, oAccount)
    End Sub

#Region "Data folder"

    Private Shared Function DataFolder() As String
        Dim strFolder As String = Environment.GetEnvironmentVariable("APIX_STANDIN_DIR")
        If String.IsNullOrEmpty(strFolder) Then
            strFolder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "ApixStandIn")
        End If
        Directory.CreateDirectory(strFolder)
        Return strFolder
    End Function

    Private Shared Function AccountFolder() As String
        Return Directory.CreateDirectory(Path.Combine(DataFolder(), "accounts")).FullName
    End Function

    Private Shared Function FindAccountFile(ByVal strTransferID As String, ByVal strTransferKey As String) As String
        If If(strTransferID, "") = "" OrElse If(strTransferKey, "") = "" Then Return Nothing
        Return Directory.GetFiles(AccountFolder(), "*.txt").FirstOrDefault(
            Function(f)
                Dim oAccount = ReadAccount(f)
                Return oAccount("TransferID") = strTransferID AndAlso oAccount("TransferKey") = strTransferKey
            End Function)
    End Function

    Private Shared Function ReadAccount(ByVal strFile As String) As Dictionary(Of String, String)
        Return File.ReadAllLines(strFile).Where(Function(l) l.Contains("=")).ToDictionary(
            Function(l) l.Substring(0, l.IndexOf("="c)).Trim, Function(l) l.Substring(l.IndexOf("="c) + 1).Trim)
    End Function

    Private Shared Sub WriteAccount(ByVal strFile As String, ByVal oAccount As Dictionary(Of String, String))
        File.WriteAllLines(strFile, oAccount.Select(Function(kv) kv.Key & "=" & kv.Value))
    End Sub

    Private Shared Function Balance(ByVal oAccount As Dictionary(Of String, String)) As Decimal
        Return Dec(oAccount("Bought")) - Dec(oAccount("Spent"))
    End Function

    Private Shared Function Dec(ByVal strValue As String) As Decimal
        Return Decimal.Parse(strValue, CultureInfo.InvariantCulture)
    End Function

    Private Shared Function Hash(ParamArray aParts() As String) As Byte()
        Using oSha As SHA256 = SHA256.Create()
            Return oSha.ComputeHash(Encoding.UTF8.GetBytes(String.Join(vbLf, aParts)))
        End Using
    End Function

    Private Shared Function ToHex(ByVal aBytes() As Byte, ByVal iBytes As Integer) As String
        Return String.Concat(aBytes.Take(iBytes).Select(Function(b) b.ToString("X2")))
    End Function

#End Region

End Class

''' <summary>The credentials the operator hands out for sending: transfer ID and key, and the company's ID.</summary>
Public Class TransferInformation
    Public Property TransferID As String
    Public Property TransferKey As String
    Public Property UniqueCompanyID As String
End Class
