// Stand-in for the certificate-store COM component (ProgId "LannoNix.CertificateStore"): there is
// no COM here, so this class reads the machine's X509 stores through the framework.
namespace Stubs
{
    using System;
    using System.Collections;
    using System.Collections.Generic;
    using System.Runtime.InteropServices;
    using System.Security.Cryptography.X509Certificates;
    using LannoNix;

    [ComVisible(true), ProgId("LannoNix.CertificateStore")]
    public class CertificateStore : LannoNix.CertificateStore
    {
        private readonly List<Certificate> certs = new List<Certificate>();

        public string Name { get; set; } = "MY";
        public StoreLocationConstants Location { get; set; }
        public LannoNix.Certificates Certificates => new Certificates(certs);

        public void Refresh()
        {
            var location = Location == StoreLocationConstants.locationLocalMachine ? StoreLocation.LocalMachine : StoreLocation.CurrentUser;
            var store = new X509Store(Name, location);
            store.Open(OpenFlags.ReadOnly);
            try
            {
                certs.Clear();
                foreach (var c in store.Certificates)
                    certs.Add(new Certificate(c));
            }
            finally
            {
                store.Close();
            }
        }

        public LannoNix.Certificate Find(string Name, StoreLocationConstants Location, string IssuedBy, string SerialNumber) => throw new NotSupportedException();
        public LannoNix.Certificate CreateCert(string Name, KeyUsageConstants Usage, LannoNix.Certificate CACertificate, int Lifetime, bool UseSignatureKey, ProviderConstants Provider) => throw new NotSupportedException();
        public void DeleteCert(LannoNix.Certificate Cert) => throw new NotSupportedException();
        public void Load(string CertFileName, string Password) => throw new NotSupportedException();
    }

    /// <summary>The certificates a store read at its last Refresh.</summary>
    public class Certificates : LannoNix.Certificates
    {
        private readonly List<Certificate> certs;

        public Certificates(List<Certificate> certs)
        {
            this.certs = new List<Certificate>(certs);
        }

        public int Count => certs.Count;
        public IEnumerator GetEnumerator() => certs.GetEnumerator();
        public LannoNix.Certificate Item(int Index) => throw new NotSupportedException();
    }

    /// <summary>One X509 certificate, as either component sees it.</summary>
    public class Certificate : LannoNix.Certificate, ValriMex.Certificate
    {
        public Certificate(X509Certificate2 x509)
        {
            X509 = x509;
        }

        public X509Certificate2 X509 { get; }
        public string SerialNumber => X509.SerialNumber;
        public string IssuedBy => X509.GetNameInfo(X509NameType.SimpleName, true);
    }
}
