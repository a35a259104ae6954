''' <summary>
''' 設定の保存管理を行います
''' </summary>
Public Class AppSettings
    Friend TopMost As Boolean
    Friend Width As Integer
    Friend Height As Integer
    Friend Left As Integer
    Friend Top As Integer
    Friend AppMode As AppBarModule.DockSide

    Public Sub New()
        'VBの設定を保存している場所は
        'レジストリ
        'HKEY_CURRENT_USER\Software\VB and VBA Program Settings
        'にあるので
        '(SaveSettingの引数で指定する):(マイコンピュータを形成するサブキー"VB and VBA Program Settings"):部分が
        'キー名(subkey)となって、以降SaveSetting、GetSettingではキー名、セクション名(section)、設定名(key)の3つのパラメータを指定して値の保存、読み込みをする。
        Dim AssemblyName As String = My.Application.Info.AssemblyName
        ' TopMost is stored as 1 or 0, and any parsed value other than 1 reads as False; a
        ' non-numeric stored value makes Integer.Parse throw.
        TopMost = (Integer.Parse(GetSetting(AssemblyName, "state", "TopMost", "0")) = 1)
        ' When these values are absent, the window defaults to 300 by 300 pixels at position 0,0.
        Width = Integer.Parse(GetSetting(AssemblyName, "state\main", "Width", "300"))
        Height = Integer.Parse(GetSetting(AssemblyName, "state\main", "Height", "300"))
        Left = Integer.Parse(GetSetting(AssemblyName, "state\main", "Left", "0"))
        Top = Integer.Parse(GetSetting(AssemblyName, "state\main", "Top", "0"))

        ' The default string is 997, the Floating value, so a first run starts undocked; any
        ' stored integer is cast directly to DockSide.
        AppMode = CType(Integer.Parse(GetSetting(AssemblyName, "state\main", "AppMode", CInt(AppBarModule.DockSide.Floating).ToString())), AppBarModule.DockSide)
    End Sub

    ''' <summary>
    ''' Writes each field under the same sections and names the constructor reads, so the values
    ''' round-trip between runs.
    ''' </summary>
    Friend Sub SaveSettings()
        Dim AssemblyName As String = My.Application.Info.AssemblyName

        'VBの設定を保存している場所は
        'レジストリ
        'HKEY_CURRENT_USER\Software\VB and VBA Program Settings
        'にあるので
        '(SaveSettingの引数で指定する):(マイコンピュータを形成するサブキー"VB and VBA Program Settings"):部分が
        'キー名(subkey)となって、以降SaveSetting、GetSettingではキー名、セクション名(section)、設定名(key)の3つのパラメータを指定して値の保存、読み込みをする。
        SaveSetting(AssemblyName, "state", "TopMost", IIf(Me.TopMost, 1, 0).ToString())
        SaveSetting(AssemblyName, "state\main", "Width", Width.ToString())
        SaveSetting(AssemblyName, "state\main", "Height", Height.ToString())
        SaveSetting(AssemblyName, "state\main", "Left", Left.ToString())
        SaveSetting(AssemblyName, "state\main", "Top", Top.ToString())
        ' AppMode is saved as its integer value so the constructor's Integer.Parse can read it
        ' back.
        SaveSetting(AssemblyName, "state\main", "AppMode", CInt(AppMode).ToString())

    End Sub

End Class
