using Microsoft.VisualBasic.ApplicationServices;
using System.CodeDom.Compiler;
using System.ComponentModel;

#pragma warning disable 1591

namespace Priderex.TelteVex.Config.My
{
  [EditorBrowsable(EditorBrowsableState.Never)]
  [GeneratedCode("MyTemplate", "11.0.0.0")]
  internal class MyApplication : ApplicationBase
  {
    public MyApplication()
    {
    }
  }
}
