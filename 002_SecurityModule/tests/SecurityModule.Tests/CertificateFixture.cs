/*
 * Builds, once for all tests of a class that asks for it as an xUnit class fixture, a self-signed
 * certificate with its private key, the same certificate without the key, and a second certificate
 * with the same subject. The constructor runs openssl in a private temporary directory and fails
 * the setup on any nonzero exit. Dispose removes that directory.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Security.Cryptography.X509Certificates;
using Xunit;

namespace SecurityModule.Tests
{
    /// <summary>
    /// A self-signed certificate with its private key, made with openssl for the run, and the same
    /// certificate without the key (as a partner holds it).
    /// </summary>
    public class CertificateFixture : IDisposable
    {
        /// <summary>
        /// The GUID gives each run its own directory, so runs at the same time do not share key
        /// files.
        /// </summary>
        readonly string dir = Path.Combine(Path.GetTempPath(), "SecurityModule.Tests." + Guid.NewGuid().ToString("N"));
        public readonly X509Certificate2 Certificate;
        public readonly X509Certificate2 PublicCertificate;
        public readonly X509Certificate2 RenewedCertificate;   // same subject, another key

        public CertificateFixture()
        {
            Directory.CreateDirectory(dir);
            Openssl("req -x509 -newkey rsa:2048 -nodes -days 2 -subj /CN=SecurityModule.Tests -keyout key.pem -out cert.pem");
            Openssl("pkcs12 -export -inkey key.pem -in cert.pem -out cert.pfx -passout pass:test -keypbe PBE-SHA1-3DES -certpbe PBE-SHA1-3DES -macalg sha1");
            Certificate = new X509Certificate2(Path.Combine(dir, "cert.pfx"), "test");
            PublicCertificate = new X509Certificate2(Certificate.RawData);
            // The renewed key and certificate are written to one PEM file. The certificate is
            // loaded from that file, so it carries no private key.
            Openssl("req -x509 -newkey rsa:2048 -nodes -days 2 -subj /CN=SecurityModule.Tests -keyout renewed.pem -out renewed.pem");
            RenewedCertificate = new X509Certificate2(Path.Combine(dir, "renewed.pem"));
        }

        void Openssl(string arguments)
        {
            ProcessStartInfo start = new ProcessStartInfo("openssl", arguments) { WorkingDirectory = dir, UseShellExecute = false, RedirectStandardError = true };
            using (Process openssl = Process.Start(start))
            {
                string errors = openssl.StandardError.ReadToEnd();
                openssl.WaitForExit();
                // On failure, openssl's standard error becomes the assertion message.
                Assert.True(openssl.ExitCode == 0, errors);
            }
        }

        public void Dispose()
        {
            Directory.Delete(dir, true);
        }
    }
}
