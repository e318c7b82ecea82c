Imports System.Reflection

<Assembly: AssemblyTitle("CancelaNET business layer")>
<Assembly: AssemblyProduct("CancelaNET")>
<Assembly: AssemblyVersion("1.0.0.0")>
