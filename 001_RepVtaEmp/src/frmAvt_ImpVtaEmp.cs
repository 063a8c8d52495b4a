#pragma warning disable 1591

namespace RepVtaEmp
{
	public partial class frmAvt_ImpVtaEmp : System.Windows.Forms.Form
	{
		internal virtual System.Windows.Forms.GroupBox GroupBox16 {
			// DebuggerNonUserCode lets the debugger step over these accessors when Just My Code is
			// on.
			[System.Diagnostics.DebuggerNonUserCode()]
			get { return _GroupBox16; }
			// Synchronized makes each set lock on the form instance, so concurrent assignments run
			// one at a time, while gets take no lock.
			[System.Diagnostics.DebuggerNonUserCode()]
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set { _GroupBox16 = value; }
		}
		internal virtual System.Windows.Forms.Label lblTotEntSal {
			[System.Diagnostics.DebuggerNonUserCode()]
			get { return _lblTotEntSal; }
			[System.Diagnostics.DebuggerNonUserCode()]
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set { _lblTotEntSal = value; }
		}
		internal virtual System.Windows.Forms.Label lblTotComp {
			[System.Diagnostics.DebuggerNonUserCode()]
			get { return _lblTotComp; }
			[System.Diagnostics.DebuggerNonUserCode()]
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set { _lblTotComp = value; }
		}
		internal virtual System.Windows.Forms.Label lblIva {
			[System.Diagnostics.DebuggerNonUserCode()]
			get { return _lblIva; }
			[System.Diagnostics.DebuggerNonUserCode()]
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set { _lblIva = value; }
		}
		internal virtual System.Windows.Forms.Label lblCob {
			[System.Diagnostics.DebuggerNonUserCode()]
			get { return _lblCob; }
			[System.Diagnostics.DebuggerNonUserCode()]
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set { _lblCob = value; }
		}
	}
	
}
