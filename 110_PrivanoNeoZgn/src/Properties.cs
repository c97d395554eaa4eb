// 109 NeoZgnClient.exe は同じ Resx.Index（内部の資源クラス）を読みます。
[assembly: System.Runtime.CompilerServices.InternalsVisibleTo("NeoZgnClient")]
