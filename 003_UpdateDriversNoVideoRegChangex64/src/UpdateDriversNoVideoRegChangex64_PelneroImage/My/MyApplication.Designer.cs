using System.CodeDom.Compiler;
using System.ComponentModel;
using System.Diagnostics;

namespace UpdateDriversNoVideoRegChangex64_PelneroImage.My
{
	[EditorBrowsable(EditorBrowsableState.Never)]
	[GeneratedCode("MyTemplate", "8.0.0.0")]
	internal class MyApplication : Microsoft.VisualBasic.ApplicationServices.ConsoleApplicationBase
	{
		[DebuggerNonUserCode]
		public MyApplication()
		{
		}
	}
}
