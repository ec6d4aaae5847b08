using System;
using System.Windows.Forms;
using System.Runtime.InteropServices;
namespace QUAVEFEN {
	public class ToolTipListBox : ListBox {
		private ToolTip tp=new ToolTip();
		/// <summary>
		/// Holds the index of the item last measured, and is -1 until the pointer first rests on an
		/// item.
		/// </summary>
		private int LastIndex = -1;

		public ToolTipListBox()
		{
			//setting up tooltip
			//delay before the tooltip appears
			tp.InitialDelay=500;

			//delay before the tooltip reappears
			tp.ReshowDelay=500;

			//amount of time to display the tooltip before hiding
			tp.AutoPopDelay=3000;

			//setting the tooltip active

			tp.Active=true;
		}

		//to get the length of the string for a graphics object
		public struct SIZE_X
		{
			public int cx;
			public int cy;
		}

		[System.Runtime.InteropServices.DllImport("gdi32.dll", EntryPoint = "GetTextExtentPoint32")]
		public static extern int GetTextExtentPoint32(IntPtr hdc, System.String str , int len, ref SIZE_X size);
        

		//To get handle to current DC

		[System.Runtime.InteropServices.DllImport("user32.dll", EntryPoint = "GetDC")]
		public static extern IntPtr GetDC(IntPtr hWnd);


		//To release the DC
		[System.Runtime.InteropServices.DllImport("user32.dll", EntryPoint = "ReleaseDC")]
		public static extern int    ReleaseDC(IntPtr hWnd, IntPtr hdc);


		protected override void OnMouseMove(MouseEventArgs e)
		{
			int index;
			index=IndexFromPoint(e.X,e.Y);

			// Measuring happens only when the pointer moves onto a different item, not on every
			// mouse move.
			if(index !=-1 && LastIndex != index)
			{
				//setting the string to the name of the item in the listbox
				string tpString = Items[index].ToString();
				// The DC is released right after measuring, so GetDC and ReleaseDC stay paired.
				IntPtr ptrFromGraphics = GetDC(this.Handle);
				SIZE_X size_x = new SIZE_X();

				//getting the length of the string in graphics
				GetTextExtentPoint32(ptrFromGraphics,tpString,tpString.Length,ref size_x);

				//release the current DC
				ReleaseDC(this.Handle,ptrFromGraphics);

				// A tooltip is shown only for text wider than the control. Passing null removes
				// the previous one.
				if (this.Width < size_x.cx) 
					tp.SetToolTip(this,tpString);
				else
					tp.SetToolTip(this,null);

				//setting the last index value 
				LastIndex = index;
			}

			base.OnMouseMove(e);
		}

	}
}
