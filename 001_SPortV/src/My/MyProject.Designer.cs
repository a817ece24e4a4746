using System.ComponentModel.Design;
using System.CodeDom.Compiler;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace SPortV.My
{
    [StandardModule, HideModuleName]
    [GeneratedCode("MyTemplate", "8.0.0.0")]
    internal static class MyProject
    {
        private static readonly MyComputer computer = new MyComputer();

        [HelpKeyword("My.Computer")]
        internal static MyComputer Computer
        {
            get
            {
                return computer;
            }
        }
    }
}
