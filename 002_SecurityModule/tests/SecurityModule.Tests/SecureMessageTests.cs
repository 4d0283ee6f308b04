/*
 * Tests SecureMessage against the fixture's certificates: sign and verify, encrypt and decrypt,
 * both combined, lookup of a stored partner certificate, and the ebMS error code each bad input
 * raises. Results are checked through GetSecurityLevel and through the exact serialized text of
 * the document.
 */
using System;
using System.Security.Cryptography.X509Certificates;
using System.Xml;
using SharedComponents;
using Xunit;

namespace SecurityModule.Tests
{
    public class SecureMessageTests : IClassFixture<CertificateFixture>
    {
        /// <summary>
        /// The Header is written with separate start and end tags, as XmlDocument keeps and
        /// serializes it after loading. That lets the round-trip assertions compare OuterXml with
        /// this string.
        /// </summary>
        const string Envelope = "<env:Envelope xmlns:env=\"http://www.w3.org/2003/05/soap-envelope\"><env:Header></env:Header>"
            + "<env:Body><m:Order xmlns:m=\"urn:example:order\">42</m:Order></env:Body></env:Envelope>";
        readonly X509Certificate2 cert;
        readonly X509Certificate2 publicCert;
        readonly X509Certificate2 renewedCert;

        public SecureMessageTests(CertificateFixture fixture)
        {
            cert = fixture.Certificate;
            publicCert = fixture.PublicCertificate;
            renewedCert = fixture.RenewedCertificate;
        }

        static XmlDocument Message(string xml = Envelope)
        {
            XmlDocument doc = new XmlDocument();
            doc.LoadXml(xml);
            return doc;
        }

        [Fact]
        public void SignedMessageVerifiesAndATamperedOneDoesNot()
        {
            XmlDocument doc = Message();
            SecureMessage.Sign(ref doc, cert, false);
            Assert.Equal(SecurityLevel.Signed, SecureMessage.GetSecurityLevel(ref doc));
            // The copy is built from the signed text with the body value changed from 42 to 43, so
            // its signature no longer matches the content.
            XmlDocument tampered = Message(doc.OuterXml.Replace(">42<", ">43<"));

            SecureMessage.Verify(ref doc, publicCert, false);
            // Verify must leave the document exactly as it was before signing.
            Assert.Equal(Envelope, doc.OuterXml);
            Throws("EBMS:0101", () => SecureMessage.Verify(ref tampered, publicCert, false));
        }

        [Fact]
        public void EncryptedBodyDecryptsBack()
        {
            XmlDocument doc = Message();
            Assert.Equal(SecurityLevel.None, SecureMessage.GetSecurityLevel(ref doc));
            SecureMessage.Encrypt(ref doc, publicCert);
            Assert.Equal(SecurityLevel.Encrypted, SecureMessage.GetSecurityLevel(ref doc));
            // The element name itself must be gone from the text, not just its value.
            Assert.DoesNotContain("Order", doc.OuterXml);

            SecureMessage.Decrypt(ref doc, cert);
            Assert.Equal(Envelope, doc.OuterXml);

            // the payload is the body's first element, after a comment too
            string commented = Envelope.Replace("<env:Body>", "<env:Body><!-- order -->");
            doc = Message(commented);
            SecureMessage.Encrypt(ref doc, publicCert);
            Assert.DoesNotContain("Order", doc.OuterXml);
            SecureMessage.Decrypt(ref doc, cert);
            Assert.Equal(commented, doc.OuterXml);
        }

        [Fact]
        public void CertificateFoundByBase64IsThatOneAmongStoredOnesWithTheSameSubject()
        {
            // Both certificates have the same subject and are added to the current user's
            // TrustedPeople store, so a lookup by subject alone could not tell them apart. The
            // finally block takes them out again.
            X509Store store = new X509Store(StoreName.TrustedPeople, StoreLocation.CurrentUser);
            store.Open(OpenFlags.ReadWrite);
            store.Add(publicCert);
            store.Add(renewedCert);
            try
            {
                foreach (X509Certificate2 wanted in new[] { publicCert, renewedCert })
                    Assert.Equal(wanted.Thumbprint, SecureMessage.FindPartnerCertByBase64String(Convert.ToBase64String(wanted.RawData)).Thumbprint);
            }
            finally
            {
                store.Remove(publicCert);
                store.Remove(renewedCert);
                store.Close();
            }
        }

        [Fact]
        public void SignedAndEncryptedMessageDecryptsAndVerifies()
        {
            XmlDocument doc = Message();
            // The signing certificate holds the private key and the partner's certificate is
            // public. DecryptAndVerify takes them in the mirrored roles.
            SecureMessage.SignAndEncrypt(ref doc, cert, false, publicCert);
            Assert.Equal(SecurityLevel.SignedAndEncrypted, SecureMessage.GetSecurityLevel(ref doc));

            SecureMessage.DecryptAndVerify(ref doc, publicCert, false, cert);
            Assert.Equal(Envelope, doc.OuterXml);
        }

        [Fact]
        public void ErrorPathsThrowTheirEbmsCodes()
        {
            XmlDocument none = null;
            XmlDocument doc = Message();
            XmlDocument emptyBody = Message(Envelope.Replace("<m:Order xmlns:m=\"urn:example:order\">42</m:Order>", ""));
            XmlDocument encrypted = Message();
            SecureMessage.Encrypt(ref encrypted, publicCert);

            // A null document fails with 1101 when signing, 0101 when verifying and 0102 when
            // decrypting.
            Throws("EBMS:1101", () => SecureMessage.Sign(ref none, cert, false));
            // Signing with a certificate that has no private key gives 1103, as a null certificate
            // does.
            Throws("EBMS:1103", () => SecureMessage.Sign(ref doc, publicCert, false));
            Throws("EBMS:0101", () => SecureMessage.Verify(ref none, publicCert, false));
            Throws("EBMS:1103", () => SecureMessage.Verify(ref doc, null, false));
            // A document that was never signed fails verification with 0101.
            Throws("EBMS:0101", () => SecureMessage.Verify(ref doc, publicCert, false));
            Throws("EBMS:1102", () => SecureMessage.Encrypt(ref emptyBody, publicCert));
            Throws("EBMS:1103", () => SecureMessage.Encrypt(ref doc, null));
            Throws("EBMS:0102", () => SecureMessage.Decrypt(ref none, cert));
            Throws("EBMS:1103", () => SecureMessage.Decrypt(ref doc, null));
            // Decrypting with the key-less certificate gives 0102, not the 1103 that a null
            // certificate gives.
            Throws("EBMS:0102", () => SecureMessage.Decrypt(ref encrypted, publicCert));
            Throws("EBMS:1101", () => SecureMessage.SignAndEncrypt(ref none, cert, false, publicCert));
            Throws("EBMS:1103", () => SecureMessage.SignAndEncrypt(ref doc, null, false, publicCert));
            Throws("EBMS:0102", () => SecureMessage.DecryptAndVerify(ref none, publicCert, false, cert));
            Throws("EBMS:1103", () => SecureMessage.DecryptAndVerify(ref doc, null, false, cert));
        }

        static void Throws(string code, Action action)
        {
            // The code is read from Data under "ErrorCode", where ebMSException stores it.
            Assert.Equal(code, (string)Assert.Throws<ebMSException>(action).Data["ErrorCode"]);
        }
    }
}
