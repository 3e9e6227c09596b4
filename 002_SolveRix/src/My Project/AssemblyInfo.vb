Imports System.Reflection
Imports System.Runtime.InteropServices

' アセンブリに関する一般情報（スプラッシュとバージョン情報画面が表示します）
<Assembly: AssemblyTitle("SolveRix")>
<Assembly: AssemblyDescription("勤怠表・交通費精算書の入力と出力")>
<Assembly: AssemblyCompany("TORVAVIK")>
<Assembly: AssemblyProduct("SolveRix")>
<Assembly: AssemblyCopyright("Copyright © TORVAVIK")>
<Assembly: ComVisible(False)>
<Assembly: Guid("5b1c8a4e-2f6d-4c3e-9a7b-0d8e1f2a3b4c")>
<Assembly: AssemblyVersion("1.0.0.0")>
<Assembly: AssemblyFileVersion("1.0.0.0")>
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("SolveRix.Tests")>
