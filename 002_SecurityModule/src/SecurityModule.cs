using System;
using System.Xml;
using System.Security.Cryptography;
using System.Security.Cryptography.Xml;
using System.Security.Cryptography.X509Certificates;
using SharedComponents;

namespace SecurityModule
{
    public static class SecureMessage
    {
        /// <summary>
        /// A certificate (containing a private key) of the message sender is required to execute this operation.
        /// Transforms de construction of Security header in order to sign the message in conformity with ebMS2 specification.
        /// </summary>
        /// <param name="xmlMsg">The ebMS message to sign</param>
        /// <param name="signerCertificate">A certificate (containing a private key) of the message sender</param>
        public static void Sign(ref XmlDocument xmlMsg, X509Certificate2 signerCertificate, bool verifyCertificate)
        {
            bool bSigned = false;
            bool bVerified = false;
            SignedXml signedXml = null;
            Reference reference;
            XmlDsigExcC14NTransform excC14nTransform;
            XmlDsigEnvelopedSignatureTransform envelopedTransform;
            XmlElement element = null;
            XmlElement signatureElement = null;
            XmlElement parentElement = null;

            XmlNamespaceManager nsmgr = null;

            // Throws when there is no SOAP message to sign or no private key associated with the signing certificate
            if (xmlMsg == null || signerCertificate == null || !signerCertificate.HasPrivateKey)
            {
                if (xmlMsg == null)
                    throw new ebMSException("EBMS:1101", "Unable to create a signature for an empty message");
                else
                    throw new ebMSException("EBMS:1103", "The certificate used to sign the message is not valid");                    
            }

            bVerified = !verifyCertificate || signerCertificate.Verify(); 

            // Throws when the signing certificate has expired or has been revoked, or the Security element cannot be created
            if (!bVerified || !CreateWSSecurityElement(ref xmlMsg))
            {
                if (bVerified)
                    throw new ebMSException("EBMS:1101", "Unable to create a signature for the message");
                else
                    throw new ebMSException("EBMS:1103", "The certificate used to sign the message is not valid");
            }

            nsmgr = new XmlNamespaceManager(xmlMsg.NameTable);
            nsmgr.AddNamespace("SOAP", Properties.Settings.Default.SOAPUri);
            parentElement = (XmlElement)xmlMsg.SelectSingleNode("//SOAP:Header", nsmgr);

            // Transform signature https://msdn.microsoft.com/en-us/library/system.security.cryptography.xml.signedxml(v=vs.110).aspx
            signedXml = new SignedXml(xmlMsg);
            signedXml.SigningKey = signerCertificate.PrivateKey;
            signedXml.SignedInfo.CanonicalizationMethod = "http://www.w3.org/2001/10/xml-exc-c14n#";
            signedXml.KeyInfo.AddClause(new RSAKeyValue((RSA)signerCertificate.PublicKey.Key));

            excC14nTransform = new XmlDsigExcC14NTransform(false);
            envelopedTransform = new XmlDsigEnvelopedSignatureTransform();
            reference = new Reference("");
            reference.AddTransform(excC14nTransform);
            reference.AddTransform(envelopedTransform);
            signedXml.AddReference(reference);

            try
            {
                signedXml.ComputeSignature();
                bSigned = true;
            }
            catch(CryptographicException e)
            {
                element = (XmlElement)xmlMsg.GetElementsByTagName("Security")[0];
                if (element != null)
                    parentElement.RemoveChild(element);
                throw new ebMSException("EBMS:1103", e.Message);
            }

            if (bSigned)
            {
                element = (XmlElement)xmlMsg.GetElementsByTagName("Security")[0];
                signatureElement = signedXml.GetXml();

                element.AppendChild(xmlMsg.ImportNode(signatureElement, true));
            }
        }

        /// <summary>
        /// Retrieves all element that make the Security header of an ebMS message & verifies the signature according to W3C specification.
        /// </summary>
        /// <param name="xmlMsg">The ebMS message that has to be verified</param>
        /// <param name="signerCertificate">A certificate of the message signer</param>
        public static void Verify(ref XmlDocument xmlMsg, X509Certificate2 signerCertificate, bool verifyCertificate)
        {
            bool bVerified;
            SignedXml signedXml;
            XmlNodeList signatures = null;
            XmlElement parentElement = null;
            XmlElement element = null;
            XmlNamespaceManager nsmgr = null;

            bVerified = false;

            // Throws when there is no message to verify or the signer certificate is empty
            if (xmlMsg == null || signerCertificate == null)
            {
                if (xmlMsg == null)
                    throw new ebMSException("EBMS:0101", "The message is empty");
                else
                    throw new ebMSException("EBMS:1103", "The certificate used to verify the signature is empty");
            }
                        
            nsmgr = new XmlNamespaceManager(xmlMsg.NameTable);
            nsmgr.AddNamespace("SOAP", Properties.Settings.Default.SOAPUri);

            parentElement = (XmlElement)xmlMsg.SelectSingleNode("//SOAP:Header", nsmgr);

            signatures = xmlMsg.GetElementsByTagName("Signature");

            // Only a message holding exactly one signature is taken into account
            if (signatures != null && signatures.Count == 1)
                element = (XmlElement)signatures[0];
            
            if (parentElement != null && element != null)
            {
                parentElement.RemoveChild(parentElement.LastChild);
                CreateWSSecurityElement(ref xmlMsg);
                try
                {
                    signedXml = new SignedXml(xmlMsg);
                    signedXml.LoadXml(element);
                    bVerified = signedXml.CheckSignature(signerCertificate, !verifyCertificate);
                }
                catch (CryptographicException e)
                {
                    throw new ebMSException("EBMS:0101", e.Message);
                }
            }
            else
                throw new ebMSException("EBMS:0101", "The message is not correctly signed");

            // Throws when the ebMS SOAP message has not been verified
            if (bVerified)
                parentElement.RemoveChild(parentElement.LastChild);
            else
            {
                if (verifyCertificate && !signerCertificate.Verify())
                    throw new ebMSException("EBMS:1103", "The certificate used to verify the signature is not valid");
                else
                    throw new ebMSException("EBMS:0101", "The signature is not valid");
            }  
        }

        /// <summary>
        /// Verifies the message to check if it has been signed.
        /// </summary>
        /// <param name="xmlMsg">The ebMS message that has to be analysed</param>
        /// <returns>True if the message is signed, False if not</returns>
        private static bool IsSigned(ref XmlDocument xmlMsg)
        {
            bool bIsSigned = false;
            if (xmlMsg != null)
                bIsSigned = xmlMsg.GetElementsByTagName("Signature").Count > 0;
            return bIsSigned;
        }

        /// <summary>
        /// Verifies the message to check if it has been encrypted.
        /// </summary>
        /// <param name="xmlMsg">The ebMS message that has to be analysed</param>
        /// <returns>True if the message is encrypted, False if not</returns>
        private static bool IsEncrypted(ref XmlDocument xmlMsg)
        {
            bool bIsEncrypted = false;
            if (xmlMsg != null)
                bIsEncrypted = xmlMsg.GetElementsByTagName("EncryptedData").Count > 0;
            return bIsEncrypted;
        }

        /// <summary>
        /// Checks the message is signed or encrypted or both.
        /// </summary>
        /// <param name="xmlMsg">The ebMS message that has to be checked</param>
        /// <returns>The security level applied to the ebMS message</returns>
        public static SecurityLevel GetSecurityLevel(ref XmlDocument xmlMsg)
        {
            bool bIsSigned;
            bool bIsEncrypted;
            SecurityLevel secLvl = SecurityLevel.None;
            bIsSigned = false;
            bIsEncrypted = false;
            if (xmlMsg != null)
            {
                bIsSigned = IsSigned(ref xmlMsg);
                bIsEncrypted = IsEncrypted(ref xmlMsg);
                if (bIsSigned && bIsEncrypted)
                    secLvl = SecurityLevel.SignedAndEncrypted;
                else
                {
                    if (bIsSigned)
                        secLvl = SecurityLevel.Signed;
                    else
                    {
                        if (bIsEncrypted)
                            secLvl = SecurityLevel.Encrypted;
                    }
                }
            }
            return secLvl;
        }

        /// <summary>
        /// The ebMS message has to be signed before being encrypted according to ebMS2 specification
        /// A certificate of the partner is required to execute this operation
        /// Only the body element can be encrypted
        /// </summary>                
        /// <param name="xmlMsg">The ebMS message to encrypt</param>
        /// <param name="receiverCert">The certificate of the message receiver</param>
        public static void Encrypt(ref XmlDocument xmlMsg, X509Certificate2 receiverCert)
        {
            XmlNamespaceManager nsmgr = null;
            XmlElement parentElement = null;
            XmlElement elementToCrypt = null;
            nsmgr = new XmlNamespaceManager(xmlMsg.NameTable);
            nsmgr.AddNamespace("SOAP", Properties.Settings.Default.SOAPUri);
            parentElement = (XmlElement)xmlMsg.SelectSingleNode("//SOAP:Body", nsmgr);
            // select first element containing payload in SOAP Body
            if (parentElement != null && parentElement.ChildNodes.Count > 0)
            {
                int i = 0;
                while (i < parentElement.ChildNodes.Count && parentElement.ChildNodes[i].NodeType != XmlNodeType.Element)
                    i++;
                elementToCrypt = parentElement.ChildNodes[i] as XmlElement;
            }

            try
            {
                if (elementToCrypt != null && receiverCert != null)
                {
                    EncryptedXml encryptedXML = new EncryptedXml();
                    EncryptedData encryptedData = encryptedXML.Encrypt(elementToCrypt, receiverCert);
                    if (encryptedData != null)
                        EncryptedXml.ReplaceElement(elementToCrypt, encryptedData, false);
                }
                else
                {
                    if (elementToCrypt == null)
                        throw new ebMSException("EBMS:1102", "The message is empty");
                    else
                        throw new ebMSException("EBMS:1103", "The certificate used to encrypt the message is empty");
                }
            }
            // Throws when the receiver certificate does not contain asymmetric key pair necessary to crypt the message
            catch (NotSupportedException nSEx)
            {
                throw new ebMSException("EBMS:1103", nSEx.Message);
            }
            // Throws when the distant certificate that is used to encrypt is not valid (if RoosterNET owns the corresponding private key)
            catch (ArgumentNullException aNEx)
            {
                throw new ebMSException("EBMS:1102", aNEx.Message);
            }
        }

        /// <summary>
        /// Needs the user's private key to decrypt an ebMS message
        /// The ebMS message has to be encrypted and then verified according to ebMS2 specification
        /// Only the body element has been encrypted
        /// </summary>
        /// <param name="xmlMsg">The ebMS message to decrypt</param>
        /// <param name="userCert">The certificate with a private key of the message receiver</param>
        public static void Decrypt(ref XmlDocument xmlMsg, X509Certificate2 userCert)
        {    
            try
            {
                EncryptedXml encryptedXML;
                if (xmlMsg != null && userCert != null)
                {
                    encryptedXML = new CertificateEncryptedXml(xmlMsg, userCert);
                    encryptedXML.DecryptDocument();
                }
                else if (xmlMsg == null)
                    throw new ebMSException("EBMS:0102", "The message is empty");
                else
                    throw new ebMSException("EBMS:1103", "The certificate used to decrypt the message is empty");
            }
            // Throws when the document is not valid with regards to factual considerations like certificates
            catch (CryptographicException cEx)
            {
                throw new ebMSException("EBMS:0102", cEx.Message);
            }
        }

        /// <summary>
        /// Operation execution order is first Sign, then Encrypt
        /// </summary>
        /// <param name="xmlMsg">The ebMS message to sign and encrypt</param>
        /// <param name="signerCert">The certificate of the user</param>
        /// <param name="verifySignerCert">True if the signer certificate has to be validate, False if not</param>
        /// <param name="receiverCert">The certificate of the receiver of the message</param>
        public static void SignAndEncrypt(ref XmlDocument xmlMsg, X509Certificate2 signerCert, bool verifySignerCert, X509Certificate2 receiverCert)
        {
            if (xmlMsg != null && signerCert != null && receiverCert != null)
            {
                Sign(ref xmlMsg, signerCert, verifySignerCert);
                if (IsSigned(ref xmlMsg))
                    Encrypt(ref xmlMsg, receiverCert);
            }
            else
            {
                if (xmlMsg == null)
                    throw new ebMSException("EBMS:1101", "The message is empty");
                else
                {
                    if (signerCert == null)
                        throw new ebMSException("EBMS:1103", "The certificate used to sign the message is empty");
                    else
                        throw new ebMSException("EBMS:1103", "The certificate used to encrypt the message is empty");
                }
            }
        }

        /// <summary>
        /// Operation execution order is first Decrypt, then Verify
        /// </summary>
        /// <param name="xmlMsg">The ebMS message to verify and decrypt</param>
        /// <param name="signerCert">The certificate of the message sender</param>
        /// <param name="verifySignerCert">True if the signer certificate has to be validate, False if not</param>
        /// <param name="userCert">The certificate of the user</param>
        public static void DecryptAndVerify(ref XmlDocument xmlMsg, X509Certificate2 signerCert, bool verifySignerCert, X509Certificate2 userCert)
        {            
            if (xmlMsg != null && signerCert != null && userCert != null)
            {
                if (IsEncrypted(ref xmlMsg))
                    Decrypt(ref xmlMsg, userCert);
                Verify(ref xmlMsg, signerCert, verifySignerCert);
            }
            else
            {
                if (xmlMsg == null)
                    throw new ebMSException("EBMS:0102", "The message is empty");
                else
                {
                    if (signerCert == null)
                        throw new ebMSException("EBMS:1103", "The certificate used to verify the signature is empty");
                    else
                        throw new ebMSException("EBMS:1103", "The certificate used to decrypt the message is empty");
                }
            }
        }

        /// <summary>
        /// In X509 cert the Subject.Name equals the DN
        /// </summary>
        /// <param name="dnSubject">The DN of the certificate you're looking for</param>
        /// <returns>The certificate containing the DN (named dnSubject)</returns>
        public static X509Certificate2 FindYourCertBySubjectName(string dnSubject) 
        {
            return FindCertBySubjectName(dnSubject, StoreName.My, StoreLocation.CurrentUser);
        }

        /// <summary>
        /// In X509 cert the Subject.Name equals the DN
        /// Consider that the certificate may not be valid anymore when you apply this method
        /// </summary>
        /// <param name="strCertificate">The BASE64 certificate string you're looking for</param>
        /// <returns>The certificate containing the BASE64 string associated (named strCertificate)</returns>
        public static X509Certificate2 FindYourCertByBase64String(string strCertificate)
        {
            return FindCertByBase64String(strCertificate, StoreName.My);
        }

        /// <summary>
        /// In X509 cert the Subject.Name equals the DN
        /// </summary>
        /// <param name="dnSubject">The DN of the certificate you're looking for</param>
        /// <returns>The certificate containing the DN (named dnSubject)</returns>
        public static X509Certificate2 FindPartnerCertBySubjectName(string dnSubject)
        {
            return FindCertBySubjectName(dnSubject, StoreName.TrustedPeople, StoreLocation.CurrentUser);
        }

        /// <summary>
        /// In X509 cert the Subject.Name equals the DN
        /// </summary>
        /// <param name="strCertificate">The BASE64 certificate string you're looking for</param>
        /// <returns>The certificate containing the BASE64 string associated (named strCertificate)</returns>
        public static X509Certificate2 FindPartnerCertByBase64String(string strCertificate)
        {
            return FindCertByBase64String(strCertificate, StoreName.TrustedPeople);
        }

        private static X509Certificate2 FindCertByBase64String(string strCertificate, StoreName sName)
        {
            byte[] bCert;
            X509Certificate2 certificate = null;
            bCert = null;
            try
            {
                if (!String.IsNullOrEmpty(strCertificate))
                    bCert = Convert.FromBase64String(strCertificate);
                else
                    throw new ebMSException("EBMS:1103", "The certificate you're looking for is empty");
                if (bCert != null)
                {
                    certificate = new X509Certificate2(bCert);
                    certificate = FindCertBySubjectName(certificate.SubjectName.Name, sName, StoreLocation.CurrentUser, certificate.Thumbprint);
                }
            }
            catch (CryptographicException ex)
            {
                throw new ebMSException("EBMS:1103", ex.Message);
            }
            return certificate;
        }

        private static X509Certificate2 FindCertBySubjectName(string dnSubject, StoreName sName, StoreLocation sLocation, string thumbprint = null)
        {
            bool isEquals;
            X509Certificate2 certificate = null;
            isEquals = false;
            try
            {
                X509Store store = new X509Store(sName, sLocation);
                store.Open(OpenFlags.ReadOnly);
                X509Certificate2Collection certs = store.Certificates;
                for (int i = 0; (i < certs.Count) && !isEquals; i++)
                {
                    certificate = certs[i];
                    // Subject.Name ~ DN pour le certificat; with a thumbprint, only that very certificate
                    isEquals = (string.Compare(certificate.SubjectName.Name, dnSubject) == 0) && (thumbprint == null || certificate.Thumbprint == thumbprint);
                }
                // don't want to return the certificate if the CN have not been identified in the different stores
                if (!isEquals)
                    certificate = null;
                store.Close();
            }
            catch (Exception objException)
            {
                throw new ebMSException("EBMS:1103", objException.Message);
            }
            return certificate;
        }

        /// <summary>
        /// Edit the ebMS message by changing the SOAP header in order to sign the message
        /// Create a node "Security" containing the "WSSE" header defined in WS-Security specifications
        /// </summary>
        /// <param name="xmlMsg">The ebMS message to edit</param>
        /// <returns>True if the method succeded, False if not</returns>
        private static bool CreateWSSecurityElement(ref XmlDocument xmlMsg)
        {
            bool opSucceded = false;
            XmlElement SOAPheader = null;
            XmlElement newElement;
            XmlNodeList securityElements;
            XmlNamespaceManager nsmgr = null;
            
            nsmgr = new XmlNamespaceManager(xmlMsg.NameTable);
            nsmgr.AddNamespace("SOAP", Properties.Settings.Default.SOAPUri);
            SOAPheader = (XmlElement)xmlMsg.SelectSingleNode("//SOAP:Header", nsmgr);

            try
            {
                // Change the SOAP header in accordance with WS-Security specification
                if (SOAPheader != null)
                {
                    newElement = xmlMsg.CreateElement("Security", Properties.Settings.Default.WSSUri);
                    newElement.Attributes.Append(xmlMsg.CreateAttribute("mustUnderstand"));
                    newElement.Attributes.Item(0).Value = "1";
                    SOAPheader.AppendChild(xmlMsg.ImportNode(newElement, true));

                    securityElements = xmlMsg.GetElementsByTagName("Security");
                    opSucceded = securityElements != null && securityElements.Count == 1;
                }
                else throw new ebMSException("EBMS:1101", "The message you're trying to sign is not a valid SOAP message");
            }
            catch (InvalidOperationException e)
            {
                throw new ebMSException("EBMS:1101", e.Message);
            }
            return opSucceded;
        }
    }

    /// <summary>
    /// Decrypts with the private key of the certificate it is given. Mono's EncryptedXml finds no key
    /// for an X509Data key info (its X509Store.Close empties the certificates it handed out) and
    /// knows no XML Encryption algorithm names.
    /// </summary>
    class CertificateEncryptedXml : EncryptedXml
    {
        private X509Certificate2 cert;

        static CertificateEncryptedXml()
        {
            CryptoConfig.AddAlgorithm(typeof(RijndaelManaged), XmlEncAES256Url);
        }

        public CertificateEncryptedXml(XmlDocument document, X509Certificate2 cert) : base(document)
        {
            this.cert = cert;
        }

        public override byte[] DecryptEncryptedKey(EncryptedKey encryptedKey)
        {
            return cert.HasPrivateKey ? DecryptKey(encryptedKey.CipherData.CipherValue, (RSA)cert.PrivateKey, encryptedKey.EncryptionMethod.KeyAlgorithm == XmlEncRSAOAEPUrl) : null;
        }
    }

    /// <summary>
    /// RoosterNET_v1 Security options
    /// </summary>
    [Flags]
    public enum SecurityLevel
    {
        None = 0x0,
        Signed = 0x1,
        Encrypted = 0x2,
        SignedAndEncrypted = 0x3,
    }
}
