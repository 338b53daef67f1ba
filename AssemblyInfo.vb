Imports System.Reflection

<Assembly: AssemblyVersion("0.0.0.0")> 
