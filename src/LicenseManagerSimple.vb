' Decides whether the application may run by checking a one-line license file in the common
' application data folder. GetLicenseMode reads the first non-blank line and splits it at ";Sig="
' into payload and signature. It then verifies the signature as a Base64 HMAC-SHA256 of the
' payload, parses the expiry, and can compare a machine-and-user hash. A successful parse also
' loads LicenseState and GlobalVariables.LicenseUserName, even when the later expiry or hardware
' check fails. EnforceLicenseBehavior turns any non-valid result into a message, sets
' ForceExitDueToLicense and requests application exit.
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Security.Cryptography
Imports System.Windows.Forms

Public Module LicenseManagerSimple

    ' ================= CONFIG =================
    Private Const HmacSecret As String = "YOUR_HMAC_SECRET"

    ''' <summary>
    ''' Resolved once when the module initializes, as
    ''' CommonApplicationData\TEANavigator\navigator.lic.
    ''' </summary>
    Private ReadOnly LocalLicenseFile As String = GetLicensePath()
    Private Function GetLicensePath() As String
        Return System.IO.Path.Combine(
            System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData),
            "TEANavigator",
            "navigator.lic"
        )
    End Function
    ''' <summary>
    ''' Set to True on every non-valid outcome just before Application.Exit; nothing in this module
    ''' resets it.
    ''' </summary>
    Public ForceExitDueToLicense As Boolean = False

    ' ================ DATA MODEL ================
    Public Class LicenseRecord
        Public Property UserName As String = ""
        Public Property Features As String = ""
        ''' <summary>
        ''' Left at Nothing, which is Date.MinValue, until a parse assigns the signed expiry.
        ''' </summary>
        Public Property Expiry As Date = Nothing
        ''' <summary>
        ''' An empty value means the license is not bound to a machine, so GetLicenseMode skips the
        ''' hardware comparison.
        ''' </summary>
        Public Property HWID As String = ""
    End Class

    Public Enum LicenseMode
        Valid
        Expired
        Missing
        Invalid
    End Enum

    ' =============== ENTRY POINT ================
    Public Sub EnforceLicenseBehavior(Optional requireHWIDMatch As Boolean = False)
        Dim discard As LicenseRecord = Nothing
        ' Only the mode matters here; the returned record is ignored.
        Select Case GetLicenseMode(discard, requireHWIDMatch)

            Case LicenseMode.Expired
                MessageBox.Show("License expired. Please contact support to renew.", "License expired", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ForceExitDueToLicense = True
                ' Application.Exit does not stop the calling code, so Exit Sub returns control and
                ' callers must check ForceExitDueToLicense.
                Application.Exit()
                Exit Sub

            Case LicenseMode.Missing
                MessageBox.Show("License file not found. Place 'navigator.lic' in:" & vbCrLf & LocalLicenseFile, "License missing", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ForceExitDueToLicense = True
                Application.Exit()
                Exit Sub

            Case LicenseMode.Invalid
                MessageBox.Show("License invalid or tampered.", "Invalid license", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ForceExitDueToLicense = True
                Application.Exit()
                Exit Sub

            Case LicenseMode.Valid
                ' nothing
        End Select
    End Sub

    ' =========== CORE LICENSE LOOKUP ============
    Public Function GetLicenseMode(ByRef recOut As LicenseRecord, Optional requireHWIDMatch As Boolean = False) As LicenseMode
        ' Checks run in a fixed order (Missing, Invalid, Expired, then hardware), so a tampered
        ' file is reported as Invalid even if it has also expired.
        Dim line As String = ReadLicenseLine()
        If String.IsNullOrWhiteSpace(line) Then
            Return LicenseMode.Missing
        End If

        Dim recLocal As LicenseRecord = Nothing
        If Not TryParseAndVerify(line, recLocal) Then
            Return LicenseMode.Invalid
        End If

        ' Only dates are compared, so a license expiring on day D stays valid all of D and becomes
        ' Expired on D+1.
        If Date.Now.Date > recLocal.Expiry.Date Then
            Return LicenseMode.Expired
        End If
        If requireHWIDMatch AndAlso Not String.IsNullOrEmpty(recLocal.HWID) Then
            If Not String.Equals(GetHardwareId(), recLocal.HWID, StringComparison.OrdinalIgnoreCase) Then
                Return LicenseMode.Invalid
            End If
        End If

        ' recOut is assigned only on Valid; otherwise the caller's variable keeps its previous
        ' value.
        recOut = recLocal
        Return LicenseMode.Valid
    End Function

    ' ================= FILE READ ================
    Private Function ReadLicenseLine() As String
        Try
            ' Any I/O exception is swallowed, so an unreadable file is reported as Missing rather
            ' than Invalid.
            If File.Exists(LocalLicenseFile) Then
                Return ReadFirstNonEmptyLine(LocalLicenseFile)
            End If
        Catch
        End Try
        Return Nothing
    End Function

    Private Function ReadFirstNonEmptyLine(path As String) As String
        ' Byte-order-mark detection lets files saved in UTF-16 be read too; leading blank lines
        ' are skipped and the returned line is trimmed.
        Using sr As New StreamReader(path, Encoding.UTF8, detectEncodingFromByteOrderMarks:=True)
            While Not sr.EndOfStream
                Dim t = sr.ReadLine()
                If Not String.IsNullOrWhiteSpace(t) Then
                    Return t.Trim()
                End If
            End While
        End Using
        Return Nothing
    End Function

    ' ====== PARSE & VERIFY (HMAC ONLY) =========
    Private Function TryParseAndVerify(line As String, ByRef rec As LicenseRecord) As Boolean
        Try
            Dim idxSig = line.IndexOf(";Sig=", StringComparison.Ordinal)
            ' A result of 0 means the line starts with the marker, leaving an empty payload, so it
            ' is rejected the same way as an absent marker.
            If idxSig <= 0 Then Return False

            Dim payload = line.Substring(0, idxSig)
            Dim sigPart = line.Substring(idxSig + 5)

            ' Pieces without "=" or starting with "=" are ignored, keys match case-insensitively,
            ' and a repeated key keeps its last value.
            Dim parts = payload.Split(";"c)
            Dim kv As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            For Each piece In parts
                Dim eq = piece.IndexOf("="c)
                If eq > 0 Then
                    Dim k = piece.Substring(0, eq).Trim()
                    Dim v = piece.Substring(eq + 1).Trim()
                    kv(k) = v
                End If
            Next

            If Not kv.ContainsKey("UserName") Then Return False
            If Not kv.ContainsKey("Features") Then Return False
            If Not kv.ContainsKey("Expiry") Then Return False
            If Not kv.ContainsKey("HWID") Then kv("HWID") = ""

            ' The HMAC covers the exact payload text rather than the parsed values, so changing
            ' spacing or field order breaks the signature.
            Dim expectedSig = ComputeBase64Hmac(payload, HmacSecret)
            If Not SafeEqualsBase64(sigPart, expectedSig) Then Return False

            Dim dt As Date
            ' Only the invariant yyyy-MM-dd form is accepted; any other format is Invalid even
            ' when the signature matches.
            If Not Date.TryParseExact(kv("Expiry"), "yyyy-MM-dd", CultureInfo.InvariantCulture, DateTimeStyles.None, dt) Then
                Return False
            End If

            rec = New LicenseRecord() With {
                .Expiry = dt,
                .UserName = kv("UserName"),
                .Features = kv("Features"),
                .HWID = kv("HWID")
            }
            ' Shared state is updated here, before GetLicenseMode checks expiry and hardware.
            LicenseState.InitializeFromRecord(rec)
            GlobalVariables.LicenseUserName = rec.UserName

            Return True
        Catch
            ' Any exception during parsing is reported as an invalid license.
            Return False
        End Try
    End Function

    ' ============== CRYPTO HELPERS ==============
    Private Function ComputeBase64Hmac(input As String, secret As String) As String
        Dim keyBytes As Byte() = Encoding.UTF8.GetBytes(secret)
        Using h As New HMACSHA256(keyBytes)
            Dim dataBytes As Byte() = Encoding.UTF8.GetBytes(input)
            Dim hash As Byte() = h.ComputeHash(dataBytes)
            Return Convert.ToBase64String(hash)
        End Using
    End Function

    Private Function SafeEqualsBase64(a As String, b As String) As Boolean
        If a Is Nothing OrElse b Is Nothing Then Return False
        ' Unequal lengths return at once; for equal lengths, OR-ing each XOR visits every
        ' character, so timing does not reveal where a mismatch occurs.
        If a.Length <> b.Length Then Return False
        Dim result As Integer = 0
        For i As Integer = 0 To a.Length - 1
            result = result Or (AscW(a(i)) Xor AscW(b(i)))
        Next
        Return result = 0
    End Function

    ' ============== OPTIONAL HWID ===============
    Public Function GetHardwareId() As String
        ' Machine and user names are joined with "|" and hashed, giving 64 uppercase hex
        ' characters, so another user on the same machine gets a different id.
        Dim machineUser As String = System.Environment.MachineName & "|" & System.Environment.UserName
        Using sha As System.Security.Cryptography.SHA256 = System.Security.Cryptography.SHA256.Create()
            Dim bytes As Byte() = System.Text.Encoding.UTF8.GetBytes(machineUser)
            Dim hash As Byte() = sha.ComputeHash(bytes)
            Return BitConverter.ToString(hash).Replace("-", "")
        End Using
    End Function
End Module
