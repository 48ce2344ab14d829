' Shared enums and small structures used across the program: card and signing modes, message
' codes, the result flags that XMLFile builds up, verification steps and file/hash pairs.
Imports System
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.Security.Cryptography.Pkcs
Imports System.Security.Cryptography.X509Certificates
Namespace Untility
Public Module EnumModule

    Public Enum AvailableCard
        GCA
        MOICA
        Temp
    End Enum

    Public Structure CheckFile
        Dim FileName As String
        Dim Result As String
    End Structure

    ''' <summary>
    ''' Members take implicit values from 0 in the order written. Inserting one shifts the numeric
    ''' value of every member after it.
    ''' </summary>
    Public Enum ErrName

        UnAllowEmpty
        '"傳入字串的內容不可為空或空白!"

        InFormatErr1
        '"傳入的檔案格式不該為 undefined !"

        InFormatErr2
        '"傳入的檔案格式應該為[WORDPerfect GIF]，而不是[undefined]，請再檢查。"

        InFormatErr3
        '"傳入的檔案格式應該為[WORDPerfect GIF]，而不是find()驗證的檔案類型不一定正確。
        '可能傳入的檔案是由[undefined]更改副檔名為[gif]，請再檢查。"

        TimeOut1
        '"傳入字串不可超過[9] bytes，而[代碼:yyyyMMdd]為 8 bytes。"

        TimeOut2
        '"傳入的檔案超過 1 MB，不利於發送，請重新傳入。"

        CodeErr
        '"抽象的代碼/程式錯誤"

        CustErr

        NoData
        '"查無資料！"

        NoExecPriv

        ReadNoCtrlErr
        '"資料庫讀取錯誤！請檢察後再重新執行！"

        CustMsg
        '"自定訊息。"

        PostOk
        '"資料存檔完成！"

        IsCancel
        '"取消了資料更動。"

        IsDelete
        '"資料刪除完成！"

        KeyExist
        '${0}:"代碼:A0101".  ${1}:"[身分別] 已經開啟過了，不需重複開啟編輯。"

        DelFault1
        '"刪除資料失敗！請檢查後，再重新執行刪除動作！"

        DelOk
        '"刪除資料成功！"

        PrintOk1
        '${0}:"印製請款單"  ${1}:"成功！"

        StatisOk
        '"統計完成！"

        CodeInUsed
        '"已有資料佔用代碼，不允許重複取值！"

    End Enum
    ''' <summary>
    ''' Each value is a distinct power of two, so results combine with Or. For example, 簽章錯誤 Or
    ''' 外部檔案遺失 gives 4 + 128 = 132. 無錯誤 (0) means no bit is set.
    ''' </summary>
    <Flags()> _
    Public Enum XMLFile驗證結果
        無錯誤 = 0
        格式錯誤 = 1
        資料錯誤 = 2
        簽章錯誤 = 4
        時戳錯誤 = 8
        憑證錯誤 = 16
        文件型別未指定 = 32
        外部檔案雜湊值錯誤 = 64
        外部檔案遺失 = 128
        外部檔案不符規定 = 256
        其他錯誤 = 512
        不合法的XML = 1024
        不是封裝檔 = 2048
        尚未驗證 = 4096
        無法驗證 = 8192
    End Enum
    Public Enum VerifyState
        None
        Step1
        Step2
        Step3
        Finished
    End Enum

    Public Enum CardMode
        SERVER_HSM
        SERVER_CERTSTORE
        CLIENT_GCA
        CLIENT_MOICA
        CLIENT_TEMP
        CLIENT_CERTSTORE
        CLIENT_JOB
    End Enum

    Public Structure FileHashInfo
        Public FileName As String
        Public Hash As String
    End Structure

End Module
End Namespace
