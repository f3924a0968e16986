' Stand-in for iTextSharp 5's iTextSharp.text.pdf.security.PrivateKeySignature, which the served
' iTextSharp.LGPLv2.Core lacks: the IExternalSignature that MakeSignature.SignDetached signs with,
' made from a BouncyCastle private key and a digest name ("SHA-256"). It signs for real, through
' BouncyCastle's SignerUtilities.
Namespace Global.iTextSharp.text.pdf.security

    Public Class PrivateKeySignature
        Implements IExternalSignature

        Private ReadOnly _clave As Org.BouncyCastle.Crypto.ICipherParameters
        Private ReadOnly _resumen As String
        Private ReadOnly _cifrado As String

        Public Sub New(pk As Org.BouncyCastle.Crypto.ICipherParameters, hashAlgorithm As String)
            _clave = pk
            _resumen = DigestAlgorithms.GetDigest(DigestAlgorithms.GetAllowedDigests(hashAlgorithm))
            If TypeOf pk Is Org.BouncyCastle.Crypto.Parameters.RsaKeyParameters Then
                _cifrado = "RSA"
            ElseIf TypeOf pk Is Org.BouncyCastle.Crypto.Parameters.DsaKeyParameters Then
                _cifrado = "DSA"
            ElseIf TypeOf pk Is Org.BouncyCastle.Crypto.Parameters.ECKeyParameters Then
                _cifrado = "ECDSA"
            Else
                Throw New ArgumentException("Clave no admitida: " & pk.GetType().Name)
            End If
        End Sub

        Public Function GetHashAlgorithm() As String Implements IExternalSignature.GetHashAlgorithm
            Return _resumen
        End Function

        Public Function GetEncryptionAlgorithm() As String Implements IExternalSignature.GetEncryptionAlgorithm
            Return _cifrado
        End Function

        Public Function Sign(message As Byte()) As Byte() Implements IExternalSignature.Sign
            Dim firmante = Org.BouncyCastle.Security.SignerUtilities.GetSigner(_resumen & "with" & _cifrado)
            firmante.Init(True, _clave)
            firmante.BlockUpdate(message, 0, message.Length)
            Return firmante.GenerateSignature()
        End Function
    End Class

End Namespace
