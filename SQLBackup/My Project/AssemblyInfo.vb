' Written by hand instead of generated: CryptoExpress.vb's Namespace System.Security.Cryptography
' becomes SQLBackup.System under the root namespace, which hides System in generated code.
<Assembly: Global.System.Reflection.AssemblyTitle("SQLBackup")>
<Assembly: Global.System.Reflection.AssemblyCompany("Zentaza")>
<Assembly: Global.System.Reflection.AssemblyProduct("Zentaza")>
<Assembly: Global.System.Reflection.AssemblyVersion("11.0.0.0")>
<Assembly: Global.System.Reflection.AssemblyFileVersion("1.0.0.0")>
