/*
 * Models vector icons and turns compact path strings into drawable commands. A PathIcon groups
 * PathIconParts under one base color and a Divider that sets the icon's coordinate scale, and it
 * can carry a list of animation frames that are themselves PathIcons. Each PathIconPart parses its
 * path string once, at construction, into PathCommand objects with a fixed number of values per
 * command type. The part also holds style settings: shadow, stroke cap and join, fill rule, alpha
 * and gradient. PathIconsBase keeps icons in a string-keyed dictionary for lookup and clearing.
 */
using System;
using System.Collections.Generic;

namespace Infragistics
{
    /// <summary>
    /// A collection of PathIconParts can be used to describe an icon that can be rendered through a Path.
    /// </summary>
    public class PathIcon
    {
        /// <summary>
        /// Used as the drawing color only when the caller passes 0. Parts whose own color is 0 then
        /// inherit it.
        /// </summary>
        public int Color;

        public CPList Parts;

        /// <summary>
        /// Size of the icon's coordinate space. Renderers divide the drawing width by it, so with a
        /// Divider of 24, coordinate 24 maps to the full width.
        /// </summary>
        public int Divider;

        /// <summary>
        /// Null for static icons; otherwise each entry is a PathIcon frame.
        /// </summary>
        public CPList Frames;

        /// <summary>
        /// Passed unchanged to the animation timer as its frame delay.
        /// </summary>
        public int FrameDelay;

        /// <summary>
        /// Takes color, divider and parts from the first frame, sharing the same Parts list, so the
        /// icon also draws when not animating. frameList must hold at least one PathIcon.
        /// </summary>
        public PathIcon(CPList frameList, int delay)
        {
            PathIcon icon = (PathIcon)((List<object>)frameList)[0];
            this.Color = icon.Color;
            this.Divider = icon.Divider;
            this.Parts = icon.Parts;
            this.Frames = frameList;
            this.FrameDelay = delay;
        }

        public PathIcon(int pathColor, int pathDivider, CPList pathParts)
        {
            this.Color = pathColor;
            this.Divider = pathDivider;
            this.Parts = pathParts;
        }

        /// <summary>
        /// Wraps one path string in a single part with color 0, so that part always takes the
        /// icon's resolved color.
        /// </summary>
        public PathIcon(int pathColor, int pathDivider, string path)
        {
            this.Color = pathColor;
            this.Divider = pathDivider;
            this.Parts = new CPList();
            ((List<object>)this.Parts).Add(new PathIconPart(0, path));
        }
    }

    /// <summary>
    /// A PathIconPart describes a single element of a path icon as a series of path commands.
    /// </summary>   
    public class PathIconPart
    {
        /// <summary>
        /// Part color, where 0 means inherit from the icon. For FillAndOutline parts this is the
        /// outline color.
        /// </summary>
        public int Color;

        public int ShadowColor;

        /// <summary>
        /// Read only for FillAndOutline parts, as the color of the fill pass.
        /// </summary>
        public int FillColor;

        public bool HasShadow;

        public CPList Commands;

        /// <summary>
        /// The shadow offset is added to the drawing origin without being multiplied by the icon
        /// scale.
        /// </summary>
        public float ShadowX;

        public float ShadowY;

        public float Blur;

        /// <summary>
        /// Forces this part to be stroked even when the icon is drawn filled.
        /// </summary>
        public bool OutlineOnly;

        public CPStrokeCap StrokeCap;

        public CPStrokeJoin StrokeJoin;

        /// <summary>
        /// Constructors that do not assign it leave the enum's default value.
        /// </summary>
        public CPFillRule FillRule;

        /// <summary>
        /// When true, the part is drawn twice: filled with FillColor, then stroked with Color.
        /// </summary>
        public bool FillAndOutline;

        /// <summary>
        /// Opacity from 0 to 1, applied only to path-based parts. 0 is read as no change, not as
        /// fully transparent.
        /// </summary>
        public double ColorAlpha;

        /// <summary>
        /// When set, the part is filled with this brush instead of being filled or stroked with a
        /// solid color.
        /// </summary>
        public CPLinearGradientBrush Gradient;

        /// <summary>
        /// The unparsed source string, kept alongside the parsed Commands.
        /// </summary>
        public string IconPath
        {
            get;
            set;
        }

        /// <summary>
        /// Plain part with butt caps and miter joins; FillRule is left at its default.
        /// </summary>
        public PathIconPart(int partColor, string path)
        {
            this.HasShadow = false;
            this.Color = partColor;
            this.ProcessPath(path);
            this.StrokeCap = CPStrokeCap.Butt;
            this.StrokeJoin = CPStrokeJoin.Miter;
            this.FillAndOutline = false;
        }

        /// <summary>
        /// Like the plain constructor, but outline forces the part to be stroked.
        /// </summary>
        public PathIconPart(int partColor, bool outline, string path)
        {
            this.HasShadow = false;
            this.Color = partColor;
            this.OutlineOnly = outline;
            this.ProcessPath(path);
            this.StrokeCap = CPStrokeCap.Butt;
            this.StrokeJoin = CPStrokeJoin.Miter;
            this.FillAndOutline = false;
        }

        /// <summary>
        /// Gradient part: Color is 0, so the part's solid color falls back to the icon's.
        /// </summary>
        public PathIconPart(CPLinearGradientBrush brush, string iconPath)
        {
            this.HasShadow = false;
            this.Color = 0;
            this.Gradient = brush;
            this.OutlineOnly = false;
            this.ProcessPath(iconPath);
            this.StrokeCap = CPStrokeCap.Butt;
            this.StrokeJoin = CPStrokeJoin.Miter;
            this.FillAndOutline = false;
        }

        /// <summary>
        /// The offset is added to every parsed number, sizes and radii included. With offset 2,
        /// "M10,20" becomes a move to (12, 22).
        /// </summary>
        public PathIconPart(int partColor, bool outline, string path, float offset)
        {
            this.HasShadow = false;
            this.Color = partColor;
            this.OutlineOnly = outline;
            this.ProcessPath(path, offset);
            this.StrokeCap = CPStrokeCap.Butt;
            this.StrokeJoin = CPStrokeJoin.Miter;
            this.FillAndOutline = false;
            this.FillRule = CPFillRule.NonZero;
        }

        /// <summary>
        /// Only this constructor lets the caller choose the fill rule; the others set NonZero or
        /// leave the default.
        /// </summary>
        public PathIconPart(int partColor, bool outline, CPFillRule rule, string path)
        {
            this.HasShadow = false;
            this.Color = partColor;
            this.OutlineOnly = outline;
            this.ProcessPath(path);
            this.StrokeCap = CPStrokeCap.Butt;
            this.StrokeJoin = CPStrokeJoin.Miter;
            this.FillAndOutline = false;
            this.FillRule = rule;
        }

        public PathIconPart(int partColor, bool outline, CPStrokeCap cap, CPStrokeJoin join, string path)
        {
            this.HasShadow = false;
            this.Color = partColor;
            this.OutlineOnly = outline;
            this.ProcessPath(path);
            this.StrokeCap = cap;
            this.StrokeJoin = join;
            this.FillAndOutline = false;
            this.FillRule = CPFillRule.NonZero;
        }

        public PathIconPart(int partColor, bool outline, CPStrokeCap cap, CPStrokeJoin join, string path, float offset)
        {
            this.HasShadow = false;
            this.Color = partColor;
            this.OutlineOnly = outline;
            this.ProcessPath(path, offset);
            this.StrokeCap = cap;
            this.StrokeJoin = join;
            this.FillAndOutline = false;
            this.FillRule = CPFillRule.NonZero;
        }

        /// <summary>
        /// Fill-and-outline part: stroke is the outline color and fill the interior color.
        /// </summary>
        public PathIconPart(int stroke, int fill, bool outline, CPStrokeCap cap, CPStrokeJoin join, string path)
        {
            this.HasShadow = false;
            this.Color = stroke;
            this.FillColor = fill;
            this.OutlineOnly = outline;
            this.ProcessPath(path);
            this.StrokeCap = cap;
            this.StrokeJoin = join;
            this.FillAndOutline = true;
            this.FillRule = CPFillRule.NonZero;
        }

        /// <summary>
        /// Shadowed part: sx and sy offset the shadow, b is its blur and sc its color. The shadow
        /// is drawn only when the part contains no Rect, Circle or Ellipse.
        /// </summary>
        public PathIconPart(int partColor, float sx, float sy, float b, int sc, string path)
        {
            this.ShadowX = sx;
            this.ShadowY = sy;
            this.Blur = b;
            this.ShadowColor = sc;
            this.HasShadow = true;
            this.Color = partColor;
            this.ProcessPath(path);
            this.StrokeCap = CPStrokeCap.Butt;
            this.StrokeJoin = CPStrokeJoin.Miter;
            this.FillAndOutline = false;
            this.FillRule = CPFillRule.NonZero;
        }

        private void ProcessPath(string path)
        {
            this.IconPath = path;
            this.ProcessPath(path, 0f);
        }

        /// <summary>
        /// Single-pass tokenizer. A command letter ends the current number, emits the previous
        /// command if it has collected values, then switches the active command; upper and lower
        /// case are treated alike, so there are no relative coordinates. Numbers build up character
        /// by character in num and are pushed into ca when a separator or letter ends them. After
        /// each separator, a command with a full set of values is emitted and the active command
        /// becomes Line.
        /// </summary>
        private void ProcessPath(string path, float offset)
        {
            this.IconPath = path;
            this.Commands = new CPList();
            char[] chars = NativeUIUtility.Utility().GetChartArrayFromString(path);
            int count = chars.Length;
            // Shared scratch buffer sized for the longest command, an arc with 7 values. Reusing
            // it is possible because PathCommand copies the values it keeps.
            var ca = new float[7];
            // Number of values collected so far for the active command.
            int cax = 0;
            string num = "";
            // None until the first letter. Numbers read before any letter are emitted as a None
            // command that keeps no values.
            PathCommandType command = PathCommandType.None;
            for (int i = 0; i < count; i++)
            {
                char c = chars[i];
                switch (c)
                {
                    // Example "M10,20L30,40Z": M sets Move, and the comma pushes 10. L pushes 20,
                    // emits Move(10,20) and sets Line. The next comma pushes 30. Z pushes 40,
                    // emits Line(30,40) and then appends End.
                    case 'M':
                    case 'm':
                        {
                            if (num.Length > 0)
                            {
                                float v = (float)NativeStringUtility.ConvertToDouble(num);
                                num = "";
                                ca[cax] = v + offset;
                                cax++;
                            }
                            if (cax > 0)
                            {
                                cax = 0;
                                ((List<object>)this.Commands).Add(new PathCommand(command, ca));
                            }
                            command = PathCommandType.Move;
                            break;
                        }
                    case 'R':
                    case 'r':
                        {
                            if (num.Length > 0)
                            {
                                float v = (float)NativeStringUtility.ConvertToDouble(num);
                                num = "";
                                ca[cax] = v + offset;
                                cax++;
                            }
                            if (cax > 0)
                            {
                                cax = 0;
                                ((List<object>)this.Commands).Add(new PathCommand(command, ca));
                            }
                            command = PathCommandType.Rect;
                            break;
                        }
                    case 'O':
                    case 'o':
                        {
                            if (num.Length > 0)
                            {
                                float v = (float)NativeStringUtility.ConvertToDouble(num);
                                num = "";
                                ca[cax] = v + offset;
                                cax++;
                            }
                            if (cax > 0)
                            {
                                cax = 0;
                                ((List<object>)this.Commands).Add(new PathCommand(command, ca));
                            }
                            command = PathCommandType.Circle;
                            break;
                        }
                    case 'U':
                    case 'u':
                        {
                            if (num.Length > 0)
                            {
                                float v = (float)NativeStringUtility.ConvertToDouble(num);
                                num = "";
                                ca[cax] = v + offset;
                                cax++;
                            }
                            if (cax > 0)
                            {
                                cax = 0;
                                ((List<object>)this.Commands).Add(new PathCommand(command, ca));
                            }
                            command = PathCommandType.Ellipse;
                            break;
                        }
                    case 'Z':
                    case 'z':
                        {
                            if (num.Length > 0)
                            {
                                float v = (float)NativeStringUtility.ConvertToDouble(num);
                                num = "";
                                ca[cax] = v + offset;
                                cax++;
                            }
                            if (cax > 0)
                            {
                                cax = 0;
                                ((List<object>)this.Commands).Add(new PathCommand(command, ca));
                            }
                            // Close is emitted at once with null values, which PathCommand never
                            // reads for End. Numbers after it are collected under End and dropped
                            // when the next letter emits them.
                            command = PathCommandType.End;
                            ((List<object>)this.Commands).Add(new PathCommand(command, null));
                            break;
                        }
                    case 'L':
                    case 'l':
                        {
                            if (num.Length > 0)
                            {
                                float v = (float)NativeStringUtility.ConvertToDouble(num);
                                num = "";
                                ca[cax] = v + offset;
                                cax++;
                            }
                            if (cax > 0)
                            {
                                cax = 0;
                                ((List<object>)this.Commands).Add(new PathCommand(command, ca));
                            }
                            command = PathCommandType.Line;
                            break;
                        }
                    case 'V':
                    case 'v':
                        {
                            if (num.Length > 0)
                            {
                                float v = (float)NativeStringUtility.ConvertToDouble(num);
                                num = "";
                                ca[cax] = v + offset;
                                cax++;
                            }
                            if (cax > 0)
                            {
                                cax = 0;
                                ((List<object>)this.Commands).Add(new PathCommand(command, ca));
                            }
                            command = PathCommandType.VertricalLine;
                            break;
                        }
                    case 'H':
                    case 'h':
                        {
                            if (num.Length > 0)
                            {
                                float v = (float)NativeStringUtility.ConvertToDouble(num);
                                num = "";
                                ca[cax] = v + offset;
                                cax++;
                            }
                            if (cax > 0)
                            {
                                cax = 0;
                                ((List<object>)this.Commands).Add(new PathCommand(command, ca));
                            }
                            command = PathCommandType.HorizontalLine;
                            break;
                        }
                    // S is parsed exactly like C, also taking six explicit values; no control
                    // point is derived from the previous curve.
                    case 'C':
                    case 'S':
                    case 'c':
                    case 's':
                        {
                            if (num.Length > 0)
                            {
                                float v = (float)NativeStringUtility.ConvertToDouble(num);
                                num = "";
                                ca[cax] = v + offset;
                                cax++;
                            }
                            if (cax > 0)
                            {
                                cax = 0;
                                ((List<object>)this.Commands).Add(new PathCommand(command, ca));
                            }
                            command = PathCommandType.Curve;
                            break;
                        }
                    // Arcs collect seven values before they are complete.
                    case 'A':
                    case 'a':
                        {
                            if (num.Length > 0)
                            {
                                float v = (float)NativeStringUtility.ConvertToDouble(num);
                                num = "";
                                ca[cax] = v + offset;
                                cax++;
                            }
                            if (cax > 0)
                            {
                                cax = 0;
                                ((List<object>)this.Commands).Add(new PathCommand(command, ca));
                            }
                            command = PathCommandType.Arc;
                            break;
                        }
                    // Besides separating, '-' and '.' can start a new number. A '-' ends any
                    // pending number and starts a negative one, so "10-5" gives 10 and -5. A
                    // second '.' ends the number and starts a fraction, so "1.5.5" gives 1.5 and
                    // .5.
                    case ' ':
                    case ',':
                    case '-':
                    case '.':
                        {
                            // The first '.' in a number is simply part of it.
                            if (c == '.' && !NativeStringUtility.Contains(num, "."))
                            {
                                num = NativeUIUtility.Utility().AddCharToString(num, c);
                            }
                            else
                            {
                                if (num.Length > 0)
                                {
                                    float v = (float)NativeStringUtility.ConvertToDouble(num, 0.0);
                                    num = "";
                                    if (c == '-')
                                    {
                                        num = "-";
                                    }
                                    else if (c == '.')
                                    {
                                        num = ".";
                                    }
                                    ca[cax] = v + offset;
                                    cax++;
                                }
                                else if (c == '-')
                                {
                                    num = "-";
                                }
                                // Values needed per command: 2 for move and line, 1 for H and V, 6
                                // for curve and rect, 3 for circle, 4 for ellipse and 7 for arc.
                                bool end = false;
                                switch (command)
                                {
                                    case PathCommandType.Move:
                                    case PathCommandType.Line:
                                        {
                                            end = cax == 2;
                                            break;
                                        }
                                    case PathCommandType.HorizontalLine:
                                    case PathCommandType.VertricalLine:
                                        {
                                            end = cax == 1;
                                            break;
                                        }
                                    case PathCommandType.Curve:
                                        {
                                            end = cax == 6;
                                            break;
                                        }
                                    case PathCommandType.Rect:
                                        {
                                            end = cax == 6;
                                            break;
                                        }
                                    case PathCommandType.Circle:
                                        {
                                            end = cax == 3;
                                            break;
                                        }
                                    case PathCommandType.Ellipse:
                                        {
                                            end = cax == 4;
                                            break;
                                        }
                                    case PathCommandType.Arc:
                                        {
                                            end = cax == 7;
                                            break;
                                        }
                                }
                                if (end)
                                {
                                    cax = 0;
                                    ((List<object>)this.Commands).Add(new PathCommand(command, ca));
                                    // Further numbers without a new letter are read as line pairs,
                                    // whatever the previous command was. "M0,0 5,5 " gives
                                    // Move(0,0) then Line(5,5).
                                    command = PathCommandType.Line;
                                }
                            }
                            break;
                        }
                    // Digits and any other unlisted character are appended to the pending number.
                    default:
                        {
                            num = NativeUIUtility.Utility().AddCharToString(num, c);
                            break;
                        }
                }
            }
            // Flushes a trailing number and the final command when the string ends without a
            // closing separator or letter.
            if (num.Length > 0)
            {
                float v = (float)NativeStringUtility.ConvertToDouble(num);
                ca[cax] = v + offset;
                cax++;
            }
            if (cax > 0)
            {
                ((List<object>)this.Commands).Add(new PathCommand(command, ca));
            }
        }
    }

    /// <summary>
    /// A PathCommand describes a single directive and set of coordinate data used to generate part of a path icon.
    /// </summary>
    public class PathCommand
    {
        /// <summary>
        /// Holds exactly as many entries as the command type needs; null for End and None.
        /// </summary>
        public float[] Values;

        public PathCommandType CommandType;

        /// <summary>
        /// Copies the leading values out of pts, so callers can reuse their buffer. pts must hold
        /// at least as many values as the command needs, and may be null only for End and None.
        /// </summary>
        public PathCommand(PathCommandType command, float[] pts)
        {
            this.CommandType = command;
            switch (command)
            {
                case PathCommandType.Move:
                case PathCommandType.Line:
                    {
                        this.Values = new float[2];
                        this.Values[0] = pts[0];
                        this.Values[1] = pts[1];
                        break;
                    }
                case PathCommandType.VertricalLine:
                case PathCommandType.HorizontalLine:
                    {
                        this.Values = new float[1];
                        this.Values[0] = pts[0];
                        break;
                    }
                case PathCommandType.Curve:
                    {
                        this.Values = new float[6];
                        this.Values[0] = pts[0];
                        this.Values[1] = pts[1];
                        this.Values[2] = pts[2];
                        this.Values[3] = pts[3];
                        this.Values[4] = pts[4];
                        this.Values[5] = pts[5];
                        break;
                    }
                case PathCommandType.Rect:
                    {
                        this.Values = new float[6];
                        this.Values[0] = pts[0];
                        this.Values[1] = pts[1];
                        this.Values[2] = pts[2];
                        this.Values[3] = pts[3];
                        this.Values[4] = pts[4];
                        this.Values[5] = pts[5];
                        break;
                    }
                case PathCommandType.Circle:
                    {
                        this.Values = new float[3];
                        this.Values[0] = pts[0];
                        this.Values[1] = pts[1];
                        this.Values[2] = pts[2];
                        break;
                    }
                case PathCommandType.Ellipse:
                    {
                        this.Values = new float[4];
                        this.Values[0] = pts[0];
                        this.Values[1] = pts[1];
                        this.Values[2] = pts[2];
                        this.Values[3] = pts[3];
                        break;
                    }
                case PathCommandType.Arc:
                    {
                        this.Values = new float[7];
                        this.Values[0] = pts[0];
                        this.Values[1] = pts[1];
                        this.Values[2] = pts[2];
                        this.Values[3] = pts[3];
                        this.Values[4] = pts[4];
                        this.Values[5] = pts[5];
                        this.Values[6] = pts[6];
                        break;
                    }
                case PathCommandType.End:
                case PathCommandType.None:
                    {
                        break;
                    }
            }
        }
    }

    /// <summary>
    /// Holds path icons in a dictionary by key and looks them up.
    /// </summary>
    public class PathIconsBase
    {
        /// <summary>
        /// Maps string keys to icons; CheckForIcon casts each hit to PathIcon, so every stored
        /// value must be one.
        /// </summary>
        protected CPDictionary _iconsByKey;

        public PathIconsBase()
        {
            this._iconsByKey = new CPDictionary();
        }

        /// <summary>
        /// Returns the path icon stored under the given key, or null if no matching
        /// icon is found.
        /// </summary>
        protected PathIcon CheckForIcon(string key)
        {
            if (NativeDictionaryUtility.ContainsKey(this._iconsByKey, key))
            {
                return (PathIcon)((Dictionary<string, object>)this._iconsByKey)[key];
            }
            return null;
        }

        /// <summary>
        /// Removes all stored icons, so CheckForIcon returns null for every key until icons are
        /// added again.
        /// </summary>
        public void Reset()
        {
            ((Dictionary<string, object>)this._iconsByKey).Clear();
        }
    }
}
