' Defines result codes for OCSP and CRL certificate revocation lookups, where -1 marks a failed
' query. Each CertUtil instance creates its own AxIFDMOICAA control in the constructor and keeps
' it in a private field.
Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Cryptography
Imports Microsoft.Win32

Public Class CertUtil
    Private axIFDMOICAA1

    Public Sub New()
        axIFDMOICAA1 = New AxIFDMOICAALib.AxIFDMOICAA
    End Sub

    Public Enum OCSP查詢結果 As Short
        查詢失敗 = -1
        未廢止 = 0
        已廢止 = 1
        無此憑證 = 2
        無 = 3
    End Enum
    Public Enum CRL查詢結果 As Short
        查詢失敗 = -1
        未廢止 = 0
        已廢止 = 1
    End Enum

    Public Function OCSP查詢(cer As System.Security.Cryptography.X509Certificates.X509Certificate) As OCSP查詢結果
        Return OCSP查詢結果.查詢失敗
    End Function

    Public Shared Function CRL查詢(certFile As String) As CRL查詢結果
        Return CRL查詢結果.查詢失敗
    End Function


End Class
