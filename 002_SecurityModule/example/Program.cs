/*
 * Runs one SecureMessage round trip on a small SOAP 1.2 envelope. It first makes a throwaway RSA
 * certificate with openssl and loads it twice: once with its private key for this side, and once
 * as the public part alone for the partner. It then signs and verifies, encrypts and decrypts the
 * message, and prints the security level after signing and after encrypting. Each call takes the
 * document by ref, so every later step works on whatever msg then holds.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Security.Cryptography.X509Certificates;
using System.Xml;
using SecurityModule;

// Signs, verifies, encrypts and decrypts a small SOAP 1.2 envelope with a self-signed
// certificate that openssl makes for the run.
class Program
{
    static void Main()
    {
        string dir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName;
        // Both openssl commands run inside the random temporary directory, so their relative file
        // names land there. The -nodes option leaves key.pem unencrypted, which lets the export
        // step read it.
        Openssl(dir, "req -x509 -newkey rsa:2048 -nodes -days 1 -subj /CN=Example -keyout key.pem -out cert.pem");
        Openssl(dir, "pkcs12 -export -inkey key.pem -in cert.pem -out cert.pfx -passout pass:example -keypbe PBE-SHA1-3DES -certpbe PBE-SHA1-3DES -macalg sha1");
        X509Certificate2 mine = new X509Certificate2(Path.Combine(dir, "cert.pfx"), "example");
        X509Certificate2 partners = new X509Certificate2(mine.RawData); // the same certificate without its private key
        // The files are removed only after both certificates have been read into memory.
        Directory.Delete(dir, true);

        XmlDocument msg = new XmlDocument();
        msg.LoadXml("<env:Envelope xmlns:env=\"http://www.w3.org/2003/05/soap-envelope\"><env:Header/>"
            + "<env:Body><m:Order xmlns:m=\"urn:example\">42</m:Order></env:Body></env:Envelope>");

        SecureMessage.Sign(ref msg, mine, false);
        Console.WriteLine("Signed: " + SecureMessage.GetSecurityLevel(ref msg));
        SecureMessage.Verify(ref msg, partners, false); // throws an ebMSException when the signature fails
        Console.WriteLine("Signature verified");
        SecureMessage.Encrypt(ref msg, partners);
        Console.WriteLine("Encrypted: " + SecureMessage.GetSecurityLevel(ref msg));
        SecureMessage.Decrypt(ref msg, mine);
        // After Decrypt, the body is again the envelope's last child, so its inner XML is the
        // order element.
        Console.WriteLine("Decrypted body: " + msg.DocumentElement.LastChild.InnerXml);
    }

    static void Openssl(string dir, string arguments)
    {
        ProcessStartInfo start = new ProcessStartInfo("openssl", arguments) { WorkingDirectory = dir, UseShellExecute = false, RedirectStandardError = true };
        using (Process openssl = Process.Start(start))
        {
            // Standard error is drained before WaitForExit so that a full pipe cannot leave
            // openssl blocked. Neither that text nor the exit code is used here.
            openssl.StandardError.ReadToEnd();
            openssl.WaitForExit();
        }
    }
}
