// Stand-in for the COM type library of the citizen-certificate card's ActiveX control. The control
// and the card are a device and are not rebuilt: these are only the two interfaces, with the members
// that AxIFDMOICAA calls. Nothing here implements them; on Windows the real control does.
namespace IFDMOICAALib
{
    public interface _DIFDMOICAA
    {
        string GetIDAndName();
        int VerifyPin(string spin);
        int MakeSign(string signFile, string dataFile, string spin);
        int VerifySign(string signFile, string dataFile, string certFile);
        int ExportCert(string fileName, int iCertID);
        void AboutBox();
        int MakeHash(string hashFile, string dataFile);
        string ReadCertFile(string certFile);
        int OCSPCheck(string oCSPSvrCert, string mOICACert, string rQCert, string serial);
        string Base64EncodeFile(string fileToEncode);
        int Base64DecodeToFile(string base64String, string decodeToFile);
        string Base64ToString(string base64String);
        string StringToBase64(string stringToEncode);
        int MakeHashWithUserCert(string hashFile, string dataFile);
        int MakeSignWithUserCert(string signFile, string dataFile, string exportedCertFile);
        int VerifySignWithUserCert(string signFile, string certFile, string dataFile);
    }

    public interface _DIFDMOICAAEvents
    {
    }
}
