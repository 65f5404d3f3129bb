using System;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

[assembly: AssemblyTitle("selbeRio")]
[assembly: AssemblyDescription("Routines for handling calendar date-based functions in all apps")]
[assembly: AssemblyConfiguration("")]
[assembly: AssemblyCompany("Northwind Labs")]
[assembly: AssemblyProduct("selbeRio")]
[assembly: AssemblyCopyright("Copyright © Northwind Labs 2015")]
[assembly: AssemblyTrademark("")]
[assembly: AssemblyCulture("")]

// Setting ComVisible to false makes the types in this assembly not visible 
// to COM components.  If you need to access a type in this assembly from 
// COM, set the ComVisible attribute to true on that type.
[assembly: ComVisible(false)]

// The following GUID is for the ID of the typelib if this project is exposed to COM
[assembly: Guid("2eb77e53-fa6c-42bf-bf84-8367297761b6")]

[assembly: AssemblyVersion("1.0.0.0")]
