/*
 * Defines a class implementing SCTKLib._DSCTKEvents that stores the AxSCTK instance given to its
 * constructor.
 */
namespace AxSCTKLib {
    using System.Runtime.InteropServices;
    using System.Windows.Forms;
    using SCTKLib;


    /// <summary>
    /// No class interface is generated, so COM sees only the implemented interfaces.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    public class AxSCTKEventMulticaster : SCTKLib._DSCTKEvents {

        private AxSCTK parent;

        public AxSCTKEventMulticaster(AxSCTK parent) {
            this.parent = parent;
        }
    }
}
