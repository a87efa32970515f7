using System;
using System.CodeDom.Compiler;
using System.ComponentModel;
using System.Diagnostics;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.Devices;

namespace UpdateDriversNoVideoRegChangex64_PelneroImage.My
{
	[HideModuleName]
	[EditorBrowsable(EditorBrowsableState.Never)]
	[GeneratedCode("MyTemplate", "8.0.0.0")]
	internal static class MyProject
	{
		[ThreadStatic]
		private static MyComputer m_Computer;

		internal static Computer Computer
		{
			[DebuggerHidden]
			get
			{
				if (m_Computer == null)
				{
					m_Computer = new MyComputer();
				}
				return m_Computer;
			}
		}
	}
}
