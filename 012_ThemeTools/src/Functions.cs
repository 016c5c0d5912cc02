using ThemeTools;
using ThemeTools.My;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using Microsoft.VisualBasic.Devices;
using Microsoft.VisualBasic.MyServices;
using System;
using System.Diagnostics;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
            
namespace ThemeTools
{
    [StandardModule]
	public sealed class Functions
	{
		
		// Gradient
		public static Color gGradientUpperLeftColor = Color.White;
		/// <summary>
		/// This is public and static, so reassigning it changes the default end colour for every
		/// later gradient.
		/// </summary>
		public static Color gGradientLowerRightColor = Color.FromArgb(74, 102, 153);
		
		public enum GradientTypes
		{
			
			Delinquency,
			
			Architectural,
			
			Maintenance,
			
			Violations,
			
			ArchitecturalNew,
			
			Login,

			// Names the architectural forms (062) pass; none has a colour of its own, so each
			// takes the shared default end colour.
			BackwardDiagonal,
			BottomDown,
			Boxed,
			GoldenOrange,
			GreyLine,
			Horizontal,
			TripleTheme,
			Vertical_ToLowerRight,
			VistaWhite,
			diagonal_br,

			// Names the delinquency forms (002) pass; they too take the shared default end colour.
			Blue,
			Class,
			DiagonalTopTL,
			FormBackColor,
			frmMain,
			Linear,
			NewGradient,
			Normal,
			Vertical,

			// Names the 005 (Caliber) forms pass (date filter, fee types); the shared default end colour.
			Central,
			DiagonalRightUp,
			ForwardDiagonal,
			VistaGradient,

			// Names the 005 (Caliber) status, report-filter and printed-document forms pass; the shared default end colour.
			Alert_Screens,
			Arrears_Screens,
			DarkRight,
			General,
			HAZM,
			Issues,
			MH,
			Main_Menu,
			Risks,
			// Names the 005 (Caliber) files use.
			Blue_DarkBlue = 38,
			DarkRed_Red = 39,
			Dark_Light = 40,
			FiveColor = 41,
			Gradient = 42,
			Gradient3 = 43,
			LeftToRight = 44,
			Light = 45,
			Light_Dark = 46,
			Vertical_Bottom = 47,
			Vertical_Center = 48,
			Vertical_Mid = 49,
			Vertical_Top = 50,
			theme_color = 51,
			// Names the program's (005) forms pass; they take the shared default end colour.
			AP_APTaxAccount,
			Abstract,
			Automatic,
			FilterSearch,
			Green,
			LeftBottomToRightTop,
			LeftTopToRightBottom,
			PropertyLocation,
			Purple,
			Standard,
			Teal,
			gt_Blue,
			gt_Green,
			gt_Peach,
			gt_Purple,
			// The program's (005) theme names for the colours above.
			DelinquencyTheme = Delinquency,
			MaintenanceTheme = Maintenance,
			ViolationTheme = Violations,
			ArchitectureTheme = Architectural,

			// Names the 005 (Caliber) filter, picture, time and status forms (g4's) pass; the shared default end colour.
			Edit = Medium + 1,
			History,
			Management,
			Rectangular,
			Vertical737,
			SuperiorBrown,
			FarmBoyGreen,
			// The misc filter's (005) names, by plat map mode; default end colour too.
			LicenseColorHorizontal,
			ViolationColorHorizontal,
			MiscColorHorizontal,
			ProblemColorHorizontal,
			// Names the program (005) uses: the same as a member above, or one no member above stands for.
			LinearVertical = 67,
			Medium = 68,
		}
		[DebuggerStepThrough]
		public static void PaintGradient(System.Drawing.Rectangle rect, ref PaintEventArgs e)
		{
			Graphics gph = e.Graphics;
		}
		
		[DebuggerStepThrough]
		public static void PaintGradient(System.Drawing.Rectangle rect, ref PaintEventArgs e, Functions.GradientTypes GradientType)
		{
			Graphics gph = e.Graphics;
			Color lowerRightColor = gGradientLowerRightColor;
			// Each module gets its own end colour. Architectural and any unlisted value use the
			// shared default.
			switch (GradientType)
			{
				case Functions.GradientTypes.Violations:
					lowerRightColor = Color.SeaGreen;
					break;
				
				case Functions.GradientTypes.Maintenance:
					lowerRightColor = Color.DarkKhaki;
					break;
				
				case Functions.GradientTypes.Delinquency:
					lowerRightColor = Color.FromArgb(96, 0, 0);
					break;
				
				case Functions.GradientTypes.Architectural:
					lowerRightColor = gGradientLowerRightColor;
					break;
				
				case Functions.GradientTypes.ArchitecturalNew:
					lowerRightColor = Color.FromArgb(101, 180, 197);
					break;
				
				case Functions.GradientTypes.Login:
					lowerRightColor = Color.FromArgb(57, 81, 133);
					break;
				
				default:
					lowerRightColor = gGradientLowerRightColor;
					break;
			}
			try
			{
				// The gradient runs diagonally from the top-left corner to the bottom-right corner
				// of rect.
				using (LinearGradientBrush gBrush = new LinearGradientBrush(new System.Drawing.Point(rect.Left, rect.Top), new System.Drawing.Point(rect.Right, rect.Bottom), gGradientUpperLeftColor, lowerRightColor))
				{
					gph.FillRectangle(gBrush, rect);
				}
			}
			catch (Exception ex)
			{
				// This records and then clears the VB Err state, so no exception leaves this
				// method.
				ProjectData.SetProjectError(ex);
				Exception e_Renamed = ex;
				ProjectData.ClearProjectError();
			}
		}
		
		/// <summary>
		/// The caller owns the returned path and must dispose it.
		/// </summary>
		public static GraphicsPath RoundedRectangle(Rectangle r, int radius)
		{
			GraphicsPath path = new GraphicsPath();
			// The corner arcs need the full diameter, e.g. radius 6 gives 12-pixel arc boxes.
			int diameter = checked((int)Math.Round((double)radius * 2.0));
			// Coordinate overflow throws OverflowException instead of wrapping.
			checked
			{
				path.AddLine(r.Left + diameter, r.Top, r.Right - diameter, r.Top);
				// GDI+ angles run clockwise from the x axis, so -90 starts at the top edge.
				path.AddArc(Rectangle.FromLTRB(r.Right - diameter, r.Top, r.Right, r.Top + diameter), -90f, 90f);
				path.AddLine(r.Right, r.Top + diameter, r.Right, r.Bottom - diameter);
				path.AddArc(Rectangle.FromLTRB(r.Right - diameter, r.Bottom - diameter, r.Right, r.Bottom), 0, 90f);
				path.AddLine(r.Right - diameter, r.Bottom, r.Left + diameter, r.Bottom);
				path.AddArc(Rectangle.FromLTRB(r.Left, r.Bottom - diameter, r.Left + diameter, r.Bottom), 90f, 90f);
				path.AddLine(r.Left, r.Bottom - diameter, r.Left, r.Top + diameter);
				path.AddArc(Rectangle.FromLTRB(r.Left, r.Top, r.Left + diameter, r.Top + diameter), 180f, 90f);
			}
			// This joins the last arc back to the first line.
			path.CloseFigure();
			return path;
		}
	}
    
}
