using System;
using System.ComponentModel;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using System.Windows.Forms;

namespace AxIFDMOICAALib
{
    [AxHost.ClsidAttribute("{95433133-df6c-4411-82de-c1116dfaa084}")]
    [DesignTimeVisibleAttribute(true)]
    public class AxIFDMOICAA : AxHost
    {
        private IFDMOICAALib._DIFDMOICAA ocx = null;
        private AxIFDMOICAAEventMulticaster eventMulticaster = null;
        private AxHost.ConnectionPointCookie cookie = null;

        public AxIFDMOICAA()
            : base("95433133-df6c-4411-82de-c1116dfaa084")
        {
            SetAboutBoxDelegate(new AboutBoxDelegate(AboutBox));
        }

        public virtual string GetIDAndName()
        {
            if (ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("GetIDAndName", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.GetIDAndName();
        }

        public virtual int VerifyPin(string spin)
        {
            if (ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("VerifyPin", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.VerifyPin(spin);
        }

        public virtual int MakeSign(string signFile, string dataFile, string spin)
        {
            if (ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("MakeSign", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.MakeSign(signFile, dataFile, spin);
        }

        public virtual int VerifySign(string signFile, string dataFile, string certFile)
        {
            if (ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("VerifySign", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.VerifySign(signFile, dataFile, certFile);
        }

        public virtual int ExportCert(string fileName, int iCertID)
        {
            if (ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("ExportCert", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.ExportCert(fileName, iCertID);
        }

        public virtual void AboutBox()
        {
            if (ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("AboutBox", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.AboutBox();
        }

        public virtual int MakeHash(string hashFile, string dataFile)
        {
            if (ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("MakeHash", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.MakeHash(hashFile, dataFile);
        }

        public virtual string ReadCertFile(string certFile)
        {
            if (ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("ReadCertFile", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.ReadCertFile(certFile);
        }

        public virtual int OCSPCheck(string oCSPSvrCert, string mOICACert, string rQCert, string serial)
        {
            if (ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("OCSPCheck", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.OCSPCheck(oCSPSvrCert, mOICACert, rQCert, serial);
        }

        public virtual string Base64EncodeFile(string fileToEncode)
        {
            if (ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("Base64EncodeFile", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.Base64EncodeFile(fileToEncode);
        }

        public virtual int Base64DecodeToFile(string base64String, string decodeToFile)
        {
            if (ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("Base64DecodeToFile", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.Base64DecodeToFile(base64String, decodeToFile);
        }

        public virtual string Base64ToString(string base64String)
        {
            if (ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("Base64ToString", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.Base64ToString(base64String);
        }

        public virtual string StringToBase64(string stringToEncode)
        {
            if (ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("StringToBase64", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.StringToBase64(stringToEncode);
        }

        public virtual int MakeHashWithUserCert(string hashFile, string dataFile)
        {
            if (ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("MakeHashWithUserCert", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.MakeHashWithUserCert(hashFile, dataFile);
        }

        public virtual int MakeSignWithUserCert(string signFile, string dataFile, string exportedCertFile)
        {
            if (ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("MakeSignWithUserCert", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.MakeSignWithUserCert(signFile, dataFile, exportedCertFile);
        }

        public virtual int VerifySignWithUserCert(string signFile, string certFile, string dataFile)
        {
            if (ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("VerifySignWithUserCert", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.VerifySignWithUserCert(signFile, certFile, dataFile);
        }

        protected override void CreateSink()
        {
            try
            {
                eventMulticaster = new AxIFDMOICAAEventMulticaster(this);
                cookie = new AxHost.ConnectionPointCookie(ocx, eventMulticaster, typeof(IFDMOICAALib._DIFDMOICAAEvents));
            }
            catch (Exception)
            {
            }
        }

        protected override void DetachSink()
        {
            try
            {
                cookie.Disconnect();
            }
            catch (Exception)
            {
            }
        }

        protected override void AttachInterfaces()
        {
            try
            {
                ocx = (IFDMOICAALib._DIFDMOICAA)GetOcx();
            }
            catch (Exception)
            {
            }
        }
    }

    [ClassInterface(ClassInterfaceType.None)]
    public class AxIFDMOICAAEventMulticaster : IFDMOICAALib._DIFDMOICAAEvents
    {
        private AxIFDMOICAA parent;

        public AxIFDMOICAAEventMulticaster(AxIFDMOICAA parent)
        {
            this.parent = parent;
        }
    }
}
