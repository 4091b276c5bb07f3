/*
 * An application module in the SwrAnalyzer.My namespace that declares no members.
 */
using Microsoft.VisualBasic.ApplicationServices;
using Microsoft.VisualBasic.CompilerServices;
using SwrAnalyzer;

namespace SwrAnalyzer.My
{
	[global::Microsoft.VisualBasic.CompilerServices.StandardModule]
	internal sealed class MyApplication
	{
	}
}
