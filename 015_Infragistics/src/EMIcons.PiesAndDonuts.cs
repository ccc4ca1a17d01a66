namespace Infragistics
{
    #region EMIcons Class

    /// <summary>
    /// Provides PathIcon instances for the built-in icons.
    /// </summary>
    public class EMIcons : PathIconsBase
    {
        #region Methods

            #region Public Methods


		/// <summary>
		/// Gets a shared <see cref="PathIcon"/> object for the Donut0 icon.
		/// </summary>
		/// <returns>A PathIcon object that represents a Donut0 icon.</returns>
		public PathIcon GetDonut0Icon()
		{
			// First check for a cached icon
			PathIcon icon = CheckForIcon("Donut0");

			// A cache miss builds the icon once and stores it, so later calls return the same
			// shared instance; callers must not change the returned icon, because every user of
			// the key would see the change.
			if (icon == null)
			{
				CPList paths = new CPList();
				paths.Add(new PathIconPart(0, true, 
					"M12,18.7253776 C8.37563133,18.7253776 5.4375,15.7872463 5.4375,12.1628776 C5.4375,8.53850894 8.37563133,5.60037761 12,5.60037761 C15.6243687,5.60037761 18.5625,8.53850894 18.5625,12.1628776 C18.5625,15.7872463 15.6243687,18.7253776 12,18.7253776 Z"));
				paths.Add(new PathIconPart(0, true, 
					"M12,15.2253776 C10.308628,15.2253776 8.9375,13.8542497 8.9375,12.1628776 C8.9375,10.4715056 10.308628,9.10037761 12,9.10037761 C13.691372,9.10037761 15.0625,10.4715056 15.0625,12.1628776 C15.0625,13.8542497 13.691372,15.2253776 12,15.2253776 Z"));
				// The short line from the inner ring to the outer ring at the top marks the zero
				// position; the Donut90, Donut180 and Donut270 icons move this marker to the
				// right, bottom and left.
				paths.Add(new PathIconPart(0, true, 
					"M12,9.10037761 L12,5.60037761"));

				icon = new PathIcon(0, 24, paths);

				// The key string must match the one passed to CheckForIcon above, or the icon is
				// rebuilt and stored again on every call.
				this._iconsByKey["Donut0"] = icon;
			}

			return icon;
		}

		/// <summary>
		/// Gets a shared <see cref="PathIcon"/> object for the Donut90 icon.
		/// </summary>
		/// <returns>A PathIcon object that represents a Donut90 icon.</returns>
		public PathIcon GetDonut90Icon()
		{
			// First check for a cached icon
			PathIcon icon = CheckForIcon("Donut90");

			if (icon == null)
			{
				CPList paths = new CPList();
				paths.Add(new PathIconPart(0, true, 
					"M5.27462239,12 C5.27462239,8.37563133 8.21275372,5.4375 11.8371224,5.4375 C15.4614911,5.4375 18.3996224,8.37563133 18.3996224,12 C18.3996224,15.6243687 15.4614911,18.5625 11.8371224,18.5625 C8.21275372,18.5625 5.27462239,15.6243687 5.27462239,12 Z"));
				paths.Add(new PathIconPart(0, true, 
					"M8.77462239,12 C8.77462239,10.308628 10.1457503,8.9375 11.8371224,8.9375 C13.5284944,8.9375 14.8996224,10.308628 14.8996224,12 C14.8996224,13.691372 13.5284944,15.0625 11.8371224,15.0625 C10.1457503,15.0625 8.77462239,13.691372 8.77462239,12 Z"));
				// The marker runs from x 14.90 to 18.40 on the right and closes back on itself, so
				// it draws as a single segment between the two rings.
				paths.Add(new PathIconPart(0, true, 
					"M14.8996224,12 L18.3996224,12 L14.8996224,12 Z"));

				icon = new PathIcon(0, 24, paths);

				this._iconsByKey["Donut90"] = icon;
			}

			return icon;
		}

		/// <summary>
		/// Gets a shared <see cref="PathIcon"/> object for the Donut270 icon.
		/// </summary>
		/// <returns>A PathIcon object that represents a Donut270 icon.</returns>
		public PathIcon GetDonut270Icon()
		{
			// First check for a cached icon
			PathIcon icon = CheckForIcon("Donut270");

			if (icon == null)
			{
				CPList paths = new CPList();
				paths.Add(new PathIconPart(0, true, 
					"M18.7253776,12 C18.7253776,15.6243687 15.7872463,18.5625 12.1628776,18.5625 C8.53850894,18.5625 5.60037761,15.6243687 5.60037761,12 C5.60037761,8.37563133 8.53850894,5.4375 12.1628776,5.4375 C15.7872463,5.4375 18.7253776,8.37563133 18.7253776,12 Z"));
				paths.Add(new PathIconPart(0, true, 
					"M15.2253776,12 C15.2253776,13.691372 13.8542497,15.0625 12.1628776,15.0625 C10.4715056,15.0625 9.10037761,13.691372 9.10037761,12 C9.10037761,10.308628 10.4715056,8.9375 12.1628776,8.9375 C13.8542497,8.9375 15.2253776,10.308628 15.2253776,12 Z"));
				// Mirror of the Donut90 marker: it runs from x 9.10 out to 5.60 on the left side,
				// between the inner and outer rings.
				paths.Add(new PathIconPart(0, true, 
					"M9.10037761,12 L5.60037761,12 L9.10037761,12 Z"));

				icon = new PathIcon(0, 24, paths);

				this._iconsByKey["Donut270"] = icon;
			}

			return icon;
		}

		/// <summary>
		/// Gets a shared <see cref="PathIcon"/> object for the Pie180 icon.
		/// </summary>
		/// <returns>A PathIcon object that represents a Pie180 icon.</returns>
		public PathIcon GetPie180Icon()
		{
			// First check for a cached icon
			PathIcon icon = CheckForIcon("Pie180");

			if (icon == null)
			{
				CPList paths = new CPList();
				paths.Add(new PathIconPart(0, true, 
					"M12,5.27462239 C15.6243687,5.27462239 18.5625,8.21275372 18.5625,11.8371224 C18.5625,15.4614911 15.6243687,18.3996224 12,18.3996224 C8.37563133,18.3996224 5.4375,15.4614911 5.4375,11.8371224 C5.4375,8.21275372 8.37563133,5.27462239 12,5.27462239 Z"));
				// The Pie icons use round caps and joins for the radius, so its free end reaches
				// past the path end by half the stroke width; the centre-to-bottom radius goes
				// from y 11.84 to 18.40.
				paths.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round,
					"M12,11.8371224 L12,18.3996224"));

				icon = new PathIcon(0, 24, paths);

				this._iconsByKey["Pie180"] = icon;
			}

			return icon;
		}

		/// <summary>
		/// Gets a shared <see cref="PathIcon"/> object for the Pie0 icon.
		/// </summary>
		/// <returns>A PathIcon object that represents a Pie0 icon.</returns>
		public PathIcon GetPie0Icon()
		{
			// First check for a cached icon
			PathIcon icon = CheckForIcon("Pie0");

			if (icon == null)
			{
				CPList paths = new CPList();
				paths.Add(new PathIconPart(0, true, 
					"M12,18.7253776 C8.37563133,18.7253776 5.4375,15.7872463 5.4375,12.1628776 C5.4375,8.53850894 8.37563133,5.60037761 12,5.60037761 C15.6243687,5.60037761 18.5625,8.53850894 18.5625,12.1628776 C18.5625,15.7872463 15.6243687,18.7253776 12,18.7253776 Z"));
				// The radius runs from the top of the circle at y 5.60 down to its centre at y
				// 12.16, a length of about 6.56.
				paths.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round,
					"M12,5.60037761 L12,12.1628776"));

				icon = new PathIcon(0, 24, paths);

				this._iconsByKey["Pie0"] = icon;
			}

			return icon;
		}

		/// <summary>
		/// Gets a shared <see cref="PathIcon"/> object for the Pie270 icon.
		/// </summary>
		/// <returns>A PathIcon object that represents a Pie270 icon.</returns>
		public PathIcon GetPie270Icon()
		{
			// First check for a cached icon
			PathIcon icon = CheckForIcon("Pie270");

			if (icon == null)
			{
				CPList paths = new CPList();
				paths.Add(new PathIconPart(0, true, 
					"M18.7253776,12 C18.7253776,15.6243687 15.7872463,18.5625 12.1628776,18.5625 C8.53850894,18.5625 5.60037761,15.6243687 5.60037761,12 C5.60037761,8.37563133 8.53850894,5.4375 12.1628776,5.4375 C15.7872463,5.4375 18.7253776,8.37563133 18.7253776,12 Z"));
				// The radius is drawn at y 12.06 rather than at the circle's centre y of 12, so it
				// sits slightly off the horizontal diameter.
				paths.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round,
					"M12.1628776,12.0586623 L5.60037761,12.0586623"));

				icon = new PathIcon(0, 24, paths);

				this._iconsByKey["Pie270"] = icon;
			}

			return icon;
		}

		/// <summary>
		/// Gets a shared <see cref="PathIcon"/> object for the Pie90 icon.
		/// </summary>
		/// <returns>A PathIcon object that represents a Pie90 icon.</returns>
		public PathIcon GetPie90Icon()
		{
			// First check for a cached icon
			PathIcon icon = CheckForIcon("Pie90");

			if (icon == null)
			{
				CPList paths = new CPList();
				paths.Add(new PathIconPart(0, true, 
					"M5.27462239,12 C5.27462239,8.37563133 8.21275372,5.4375 11.8371224,5.4375 C15.4614911,5.4375 18.3996224,8.37563133 18.3996224,12 C18.3996224,15.6243687 15.4614911,18.5625 11.8371224,18.5625 C8.21275372,18.5625 5.27462239,15.6243687 5.27462239,12 Z"));
				// The radius runs from the centre at x 11.84 to the right edge at x 18.40.
				paths.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round,
					"M11.8371224,12 L18.3996224,12"));

				icon = new PathIcon(0, 24, paths);

				this._iconsByKey["Pie90"] = icon;
			}

			return icon;
		}

		/// <summary>
		/// Gets a shared <see cref="PathIcon"/> object for the Donut180 icon.
		/// </summary>
		/// <returns>A PathIcon object that represents a Donut180 icon.</returns>
		public PathIcon GetDonut180Icon()
		{
			// First check for a cached icon
			PathIcon icon = CheckForIcon("Donut180");

			if (icon == null)
			{
				CPList paths = new CPList();
				paths.Add(new PathIconPart(0, true, 
					"M12,5.27462239 C15.6243687,5.27462239 18.5625,8.21275372 18.5625,11.8371224 C18.5625,15.4614911 15.6243687,18.3996224 12,18.3996224 C8.37563133,18.3996224 5.4375,15.4614911 5.4375,11.8371224 C5.4375,8.21275372 8.37563133,5.27462239 12,5.27462239 Z"));
				paths.Add(new PathIconPart(0, true, 
					"M12,8.77462239 C13.691372,8.77462239 15.0625,10.1457503 15.0625,11.8371224 C15.0625,13.5284944 13.691372,14.8996224 12,14.8996224 C10.308628,14.8996224 8.9375,13.5284944 8.9375,11.8371224 C8.9375,10.1457503 10.308628,8.77462239 12,8.77462239 Z"));
				// The marker sits at the bottom, from y 14.90 on the inner ring to y 18.40 on the
				// outer ring.
				paths.Add(new PathIconPart(0, true, 
					"M12,14.8996224 L12,18.3996224 L12,14.8996224 Z"));

				icon = new PathIcon(0, 24, paths);

				this._iconsByKey["Donut180"] = icon;
			}

			return icon;
		}

		/// <summary>
		/// Gets a shared <see cref="PathIcon"/> object for the Read icon.
		/// </summary>
		/// <returns>A PathIcon object that represents a Read icon.</returns>
		public PathIcon GetReadIcon()
		{
			// First check for a cached icon
			PathIcon icon = CheckForIcon("Read");

			if (icon == null)
			{
				CPList paths = new CPList();
				paths.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round,
					"M7.33085983,18.0896787 C9.26459759,18.0896787 10.8325982,16.5216781 10.8325982,14.5879403 C10.8325982,12.6542026 9.26459759,11.0862019 7.33085983,11.0862019 C5.39712206,11.0862019 3.82912142,12.6542026 3.82912142,14.5879403 C3.82912142,16.5216781 5.39712206,18.0896787 7.33085983,18.0896787 Z"));
				paths.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round,
					"M16.4226178,18.0896787 C18.3563556,18.0896787 19.9243562,16.5216781 19.9243562,14.5879403 C19.9243562,12.6542026 18.3563556,11.0862019 16.4226178,11.0862019 C14.48888,11.0862019 12.9208794,12.6542026 12.9208794,14.5879403 C12.9208794,16.5216781 14.48888,18.0896787 16.4226178,18.0896787 Z"));
				// The bridge joins the right edge of the left lens at x 10.83 to the left edge of
				// the right lens at x 12.92.
				paths.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round,
					"M10.8325982,14.5879403 L12.9211906,14.5879403"));
				paths.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round,
					"M19.924356, 14.587940L19.924356, 7.584464L17.978947, 6.028135"));
				paths.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round,
					"M3.829121, 14.587940L3.829121, 7.584464L5.774532, 6.028135"));

				icon = new PathIcon(0, 24, paths);

				this._iconsByKey["Read"] = icon;
			}

			return icon;
		}

		/// <summary>
		/// Gets a shared <see cref="PathIcon"/> object for the Unread icon.
		/// </summary>
		/// <returns>A PathIcon object that represents a Unread icon.</returns>
		public PathIcon GetUnreadIcon()
		{
			// First check for a cached icon
			PathIcon icon = CheckForIcon("Unread");

			if (icon == null)
			{
				CPList paths = new CPList();
				paths.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round,
					"M7.33085983,18.0896787 C9.26459759,18.0896787 10.8325982,16.5216781 10.8325982,14.5879403 C10.8325982,12.6542026 9.26459759,11.0862019 7.33085983,11.0862019 C5.39712206,11.0862019 3.82912142,12.6542026 3.82912142,14.5879403 C3.82912142,16.5216781 5.39712206,18.0896787 7.33085983,18.0896787 Z"));
				paths.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round,
					"M16.4226178,18.0896787 C18.3563556,18.0896787 19.9243562,16.5216781 19.9243562,14.5879403 C19.9243562,12.6542026 18.3563556,11.0862019 16.4226178,11.0862019 C14.48888,11.0862019 12.9208794,12.6542026 12.9208794,14.5879403 C12.9208794,16.5216781 14.48888,18.0896787 16.4226178,18.0896787 Z"));
				// Same geometry as the Read icon's bridge, with coordinates rounded to three
				// decimals.
				paths.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round,
					"M 10.833 14.588 L 12.921 14.588"));
				paths.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round,
					"M 19.924 14.588 L 19.924 7.584 L 17.979 6.028"));
				paths.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round,
					"M 3.829 14.588 L 3.829 7.584 L 5.775 6.028"));
				// The two crossing strokes, each about 3.75 units across, are the only parts the
				// Unread icon adds to the Read shapes.
				paths.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round,
					"M 10.002 5.287 L 13.752 9.039"));
				paths.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round,
					"M 13.752 5.287 L 10.002 9.039"));

				icon = new PathIcon(0, 24, paths);

				this._iconsByKey["Unread"] = icon;
			}

			return icon;
		}

		/// <summary>
		/// Gets a shared <see cref="PathIcon"/> object for the Minimize icon.
		/// </summary>
		/// <returns>A PathIcon object that represents a Minimize icon.</returns>
		public PathIcon GetMinimizeIcon()
		{
			// First check for a cached icon
			PathIcon icon = CheckForIcon("Minimize");

			if (icon == null)
			{
				CPList paths = new CPList();
				// This part passes an explicit stroke width of 5.0F, and its path data sits near
				// the origin, from about 0 to 13.4, not within the 4 to 20 region the other icons
				// use.
				paths.Add(new PathIconPart(0, true, 
					"M10.951641, 13.428454L0.702482, 13.386231L0.702482, 2.576404", 5.0F));
				// The diagonal closes back on itself so it draws as one segment; it shares the
				// 5.0F width of the corner stroke.
				paths.Add(new PathIconPart(0, true, 
					"M0.799366325,13.3258712 L13.3528719,0.03392421 L0.799366325,13.3258712 Z", 5.0F));

				icon = new PathIcon(0, 24, paths);

				this._iconsByKey["Minimize"] = icon;
			}

			return icon;
		}

		/// <summary>
		/// Gets a shared <see cref="PathIcon"/> object for the Maximize icon.
		/// </summary>
		/// <returns>A PathIcon object that represents a Maximize icon.</returns>
		public PathIcon GetMaximizeIcon()
		{
			// First check for a cached icon
			PathIcon icon = CheckForIcon("Maximize");

			if (icon == null)
			{
				CPList paths = new CPList();
				// Same corner-and-diagonal layout as the Minimize icon, but placed between about 7
				// and 16.6 and drawn with the default width.
				paths.Add(new PathIconPart(0, true, 
					"M7.553720, 6.963828L16.559004, 7.000739L16.559004, 15.969112"));
				paths.Add(new PathIconPart(0, true, 
					"M16.1063513,7.41648097 L7.09073982,16.4320924 L16.1063513,7.41648097 Z"));

				icon = new PathIcon(0, 24, paths);

				this._iconsByKey["Maximize"] = icon;
			}

			return icon;
		}

		/// <summary>
		/// Gets a shared <see cref="PathIcon"/> object for the Rename icon.
		/// </summary>
		/// <returns>A PathIcon object that represents a Rename icon.</returns>
		public PathIcon GetRenameIcon()
		{
			// First check for a cached icon
			PathIcon icon = CheckForIcon("Rename");

			if (icon == null)
			{
				CPList paths = new CPList();
				paths.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round,
					"M8,4 L8,20 L8,4 Z"));
				// Closed rectangle from x 3 to 21 and y 9.5 to 14.5; the vertical bar at x 8
				// crosses it.
				paths.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round,
					"M3.000000, 9.500000L21.000000, 9.500000L21.000000, 14.500000L3.000000, 14.500000 Z"));
				// The top and bottom serifs both span x 5.5 to 10.5, centred on the bar at x 8.
				paths.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round,
					"M5.5,4 L10.5,4"));
				paths.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round,
					"M5.5,20 L10.5,20"));

				icon = new PathIcon(0, 24, paths);

				this._iconsByKey["Rename"] = icon;
			}

			return icon;
		}

		/// <summary>
		/// Gets a shared <see cref="PathIcon"/> object for the Support icon.
		/// </summary>
		/// <returns>A PathIcon object that represents a Support icon.</returns>
		public PathIcon GetSupportIcon()
		{
			// First check for a cached icon
			PathIcon icon = CheckForIcon("Support");

			if (icon == null)
			{
				CPList paths = new CPList();
				paths.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round,
					"M19.5677 9.33833C18.6802 5.41445 15.3746 2.5 11.4325 2.5C7.02478 2.5 3.65674 6.12476 3.34621 10.7491C2.62307 10.908 2 11.4824 2 12.4721C2 13.6511 2.8843 14.2407 3.7686 14.2407"));
				paths.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round,
					"M19.0019 15.1144C17.9149 17.5707 15.8131 19.4132 13.2754 20.023"));
				// This path string starts with "O", which is not a standard path command; the
				// string format is read by PathIconPart, so keep it unchanged when editing.
				paths.Add(new PathIconPart(0, false, 
					"O8.58959,10.9727, 1.17907"));
				paths.Add(new PathIconPart(0, false, 
					"O13.6285,10.9727, 1.17907"));
				paths.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round,
					"M10.4105 19.023H12.4105C12.9628 19.023 13.4105 19.4707 13.4105 20.023C13.4105 20.5753 12.9628 21.023 12.4105 21.023H10.4105C9.85824 21.023 9.41052 20.5753 9.41052 20.023C9.41052 19.4707 9.85824 19.023 10.4105 19.023Z"));
				// The ear piece spans y 9.46 to 15.11; the stroke drawn just above ends at y 15.11
				// on the same height.
				paths.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round,
					"M18.549 9.46393H20.3343C20.6871 9.46393 20.8151 9.50905 20.9441 9.59379C21.0731 9.67852 21.1744 9.80287 21.2433 9.96131C21.3123 10.1198 21.3491 10.2769 21.3491 10.7103V13.8681C21.3491 14.3015 21.3123 14.4586 21.2433 14.6171C21.1744 14.7755 21.0731 14.8999 20.9441 14.9846C20.8151 15.0693 20.6871 15.1144 20.3343 15.1144H18.549V9.46393Z"));
				paths.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round,
					"M15.1091 3.48456C15.1091 3.48456 12.8448 7.89088 7.71191 7.89088"));
				paths.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round,
					"M13.7609 15.2207C13.7609 15.2207 13.1094 16.2207 11.3966 16.2207C9.68385 16.2207 9.06018 15.2207 9.06018 15.2207"));

				icon = new PathIcon(0, 24, paths);

				this._iconsByKey["Support"] = icon;
			}

			return icon;
		}

		/// <summary>
		/// Gets a shared <see cref="PathIcon"/> object for the Help icon.
		/// </summary>
		/// <returns>A PathIcon object that represents a Help icon.</returns>
		public PathIcon GetHelpIcon()
		{
			// First check for a cached icon
			PathIcon icon = CheckForIcon("Help");

			if (icon == null)
			{
				CPList paths = new CPList();
				paths.Add(new PathIconPart(0, true, 
					"M20,12 C20,16.4175408 16.4175408,20 12.0013758,20 C7.58245916,20 4,16.4175408 4,12 C4,7.5810834 7.58245916,4 12.0013758,4 C16.4175408,4 20,7.5810834 20,12 Z"));
				// The question mark is filled, not stroked (false), so its outline path traces
				// both edges of the glyph.
				paths.Add(new PathIconPart(0, false, 
					"M10.9726198,14.3729169 C10.9814575,13.8470724 11.0411112,13.4317056 11.1515828,13.1268041 C11.2620543,12.8219027 11.4874129,12.4838648 11.8276653,12.1126804 L12.6959673,11.2178654 C13.0671517,10.7980735 13.2527411,10.3473563 13.2527411,9.86570041 C13.2527411,9.40171991 13.1312242,9.03827398 12.8881868,8.7753517 C12.6451494,8.51242942 12.2916457,8.38097025 11.8276653,8.38097025 C11.3769413,8.38097025 11.0146001,8.50027773 10.7406307,8.73889627 C10.4666612,8.97751481 10.3296786,9.29787749 10.3296786,9.69999392 L9.10345055,9.69999392 C9.11228827,8.9841383 9.36747372,8.40638078 9.86901454,7.96670403 C10.3705554,7.52702728 11.0234324,7.3071922 11.8276653,7.3071922 C12.6628301,7.3071922 13.3134978,7.53144607 13.7796877,7.97996055 C14.2458776,8.42847502 14.4789691,9.0437923 14.4789691,9.82593085 C14.4789691,10.5992317 14.1210467,11.3614739 13.405191,12.1126804 L12.6827107,12.8285325 C12.3601338,13.1864603 12.1988478,13.7012499 12.1988478,14.3729169 L10.9726198,14.3729169 Z"));
				paths.Add(new PathIconPart(0, false, 
					"M10.9195937,16.4740752 C10.9195937,16.2752265 10.9803521,16.1084169 11.1018708,15.9736416 C11.2233895,15.8388663 11.4034554,15.7714797 11.642074,15.7714797 C11.8806925,15.7714797 12.0618631,15.8388663 12.1855913,15.9736416 C12.3093194,16.1084169 12.3711825,16.2752265 12.3711825,16.4740752 C12.3711825,16.672924 12.3093194,16.8375242 12.1855913,16.9678806 C12.0618631,17.098237 11.8806925,17.1634142 11.642074,17.1634142 C11.4034554,17.1634142 11.2233895,17.098237 11.1018708,16.9678806 C10.9803521,16.8375242 10.9195937,16.672924 10.9195937,16.4740752 Z"));

				icon = new PathIcon(0, 24, paths);

				this._iconsByKey["Help"] = icon;
			}

			return icon;
		}

		/// <summary>
		/// Gets a shared <see cref="PathIcon"/> object for the TaskStatus icon.
		/// </summary>
		/// <returns>A PathIcon object that represents a TaskStatus icon.</returns>
		public PathIcon GetTasksStatusIcon()
		{
			// First check for a cached icon
			PathIcon icon = CheckForIcon("TaskStatus");

			// Shares the "TaskStatus" key only with this method; the coloured overload never reads
			// or writes the cache.
			if (icon == null)
			{
				CPList paths = new CPList();
				// This part passes false where most outlines pass true, and gives an explicit
				// width of 2.0F.
				paths.Add(new PathIconPart(0, false, 
					"M12,4 C16.418,4 20,7.582 20,12 C20,16.418 16.418,20 12,20 C7.582,20 4,16.418 4,12 C4,7.582 7.582,4 12,4 Z", 2.0F));

				// Uses 28 as the second argument, unlike the 24 used by the other icons in this
				// class.
				icon = new PathIcon(0, 28, paths);

				this._iconsByKey["TaskStatus"] = icon;
			}

			return icon;
		}

		/// <summary>
		/// Gets a new <see cref="PathIcon"/> object for the TaskStatus icon using the specified color.
		/// </summary>
		/// <param name="color">
		/// The color to use for the icon.
		/// </param>
		/// <returns>A PathIcon object that represents a TaskStatus icon, rendered with the specified color.</returns>
		public PathIcon GetTasksStatusIcon(int color)
		{
			// The coloured overload never caches its result: each call builds a new PathIcon, so
			// callers can hold icons of different colours at once without one overwriting another
			// under the "TaskStatus" key.
			CPList paths = new CPList();
			// Path data and stroke width here match the cached GetTasksStatusIcon overload; only
			// the colour passed as the first argument differs, so edit both places together.
			paths.Add(new PathIconPart(color, false, 
				"M12,4 C16.418,4 20,7.582 20,12 C20,16.418 16.418,20 12,20 C7.582,20 4,16.418 4,12 C4,7.582 7.582,4 12,4 Z", 2.0F));

			// The second argument is 28 here and in the cached TaskStatus icon, where every other
			// icon in this class passes 24; the circle's path data still spans 4 to 20 like the
			// others.
			PathIcon icon = new PathIcon(0, 28, paths);

			return icon;
		}

		/// <summary>
		/// Gets a shared <see cref="PathIcon"/> object for the Equals icon.
		/// </summary>
		/// <returns>A PathIcon object that represents a Equals icon.</returns>
		public PathIcon GetEqualsIcon()
		{
			// First check for a cached icon
			PathIcon icon = CheckForIcon("Equals");

			if (icon == null)
			{
				CPList paths = new CPList();
				paths.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round,
					"M5,9 L19,9"));
				paths.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round,
					"M5,15 L19,15"));

				icon = new PathIcon(0, 24, paths);

				this._iconsByKey["Equals"] = icon;
			}

			return icon;
		}

		/// <summary>
		/// Gets a shared <see cref="PathIcon"/> object for the Information icon.
		/// </summary>
		/// <returns>A PathIcon object that represents a Information icon.</returns>
		public PathIcon GetInformationIcon()
		{
			// First check for a cached icon
			PathIcon icon = CheckForIcon("Information");

			if (icon == null)
			{
				CPList paths = new CPList();
				paths.Add(new PathIconPart(0, true, 
					"M12,20 C16.418278,20 20,16.418278 20,12 C20,7.581722 16.418278,4 12,4 C7.581722,4 4,7.581722 4,12 C4,16.418278 7.581722,20 12,20 Z"));
				// The bar of the "i" is an open path with fill only (false), 1.08 wide from x
				// 11.46 to 12.54 and spanning y 9.66 to 16.
				paths.Add(new PathIconPart(0, false, 
					"M12.541992, 16.000000L11.458008, 16.000000L11.458008, 9.660156L12.541992, 9.660156"));
				// The dot is centred at x 12.01, close to the bar's centre at x 12.
				paths.Add(new PathIconPart(0, false, 
					"M11.3701172,7.97851562 C11.3701172,7.8027335 11.4238276,7.65429748 11.53125,7.53320312 C11.6386724,7.41210877 11.7978505,7.3515625 12.0087891,7.3515625 C12.2197276,7.3515625 12.3798823,7.41210877 12.4892578,7.53320312 C12.5986334,7.65429748 12.6533203,7.8027335 12.6533203,7.97851562 C12.6533203,8.15429775 12.5986334,8.30078066 12.4892578,8.41796875 C12.3798823,8.53515684 12.2197276,8.59375 12.0087891,8.59375 C11.7978505,8.59375 11.6386724,8.53515684 11.53125,8.41796875 C11.4238276,8.30078066 11.3701172,8.15429775 11.3701172,7.97851562 Z"));

				icon = new PathIcon(0, 24, paths);

				this._iconsByKey["Information"] = icon;
			}

			return icon;
		}

            #endregion // Public Methods

        #endregion // Methods
    }

    #endregion // EMIcons Class
}
