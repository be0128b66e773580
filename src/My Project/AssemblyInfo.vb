Imports System.Reflection
Imports System.Runtime.InteropServices

<Assembly: AssemblyTitle("受注者向け納品データ作成ツール")>
<Assembly: AssemblyDescription("電子納品の成果品フォルダ (業務管理.xml / 工事管理.xml) の作成ツール")>
<Assembly: AssemblyCompany("")>
<Assembly: AssemblyProduct("受注者向け納品データ作成ツール")>
<Assembly: AssemblyCopyright("Copyright © 2026")>
<Assembly: AssemblyTrademark("")>

<Assembly: ComVisible(False)>

<Assembly: AssemblyVersion("1.0.0.0")>
<Assembly: AssemblyFileVersion("1.0.0.0")>

<Assembly: Runtime.CompilerServices.InternalsVisibleTo("Tests")>
