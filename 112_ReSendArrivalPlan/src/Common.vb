''' <summary>
''' 共通: clsMain (レジストリ / 既定フォルダ / frmInstallDirSelect) が決めたインストールフォルダ
''' </summary>
Module Common
    Public INSTALL_DIR As String = String.Empty
End Module
