''' <summary>
''' Holds state shared by the forms: whether the scan-mode window is shown, which command was last
''' sent so replies can be read, the count of OK replies, and the reader's settings.
''' </summary>
Module GblComVar
    'スキャンモード画面表示中フラグ
    Public gblBolDispWin As Boolean

    '送信コマンドの種類(受信データの判別に使用)
    Public Enum enumSCmnd
        GetTagCnt
        SetScanModeSingle
        SetScanModeMulti
    End Enum
    Public gblEnumSCmnd As enumSCmnd

    '設定コマンドの応答(OK)数
    Public gblCmdCnt As Integer

    'リーダーの設定状態
    Public Structure typStatus
        Dim intScanMode As Integer
        Dim intReadTimer As Integer
        Dim intTagCnt As Integer
    End Structure
    Public gblTypStatus As typStatus
End Module
