' Opens the Uninstall key under HKEY_LOCAL_MACHINE read-only, reads the names of its subkeys and
' then of its values, and closes the key.
Imports Microsoft.Win32

Public Class Sample
    Shared Sub Main()

        'アンインストール情報の参照（２６４ページ程度）
        'キーの定数とレジストリコンポーネントキーの種類
        'http://msdn.microsoft.com/ja-jp/library/microsoft.win32.registrykey.aspx
        '　↑Registoryクラスは静的なクラス（いわばグループ）

        '・指定された名前の形態のサブキーの名前の配列を取得します。

        '・指定された名前のサブキーを先に返し、生成します。（書き込み可能）

        Dim UninstallRoot As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall"

        Dim UninstallKey As RegistryKey =
            Registry.LocalMachine.OpenSubKey(UninstallRoot, False)

        Dim u As String
        For Each u In UninstallKey.GetSubKeyNames()
        Next u
        Dim uu As String()
        uu = UninstallKey.GetValueNames()
        For Each u In uu
        Next u
        UninstallKey.Close()
    End Sub

End Class
