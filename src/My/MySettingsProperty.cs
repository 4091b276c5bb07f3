using System.CodeDom.Compiler;
using System.Diagnostics;
using System.Runtime.CompilerServices;
using Microsoft.VisualBasic.CompilerServices;
using SwrAnalyzer.My;

namespace SwrAnalyzer.My
{
	[global::Microsoft.VisualBasic.CompilerServices.StandardModule]
	[DebuggerNonUserCode]
	[CompilerGenerated]
	[GeneratedCode("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "16.19.0.0")]
	internal sealed class MySettingsProperty
	{
	}
}
