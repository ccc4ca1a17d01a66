/*
 * Builds ten fixed vector icons on demand and returns each one by its key, with every getter
 * following the same lazy pattern. A getter first asks CheckForIcon for its key. When that yields
 * null, it fills a fresh CPList with PathIconPart entries, wraps the list in a new PathIcon and
 * writes it into _iconsByKey under that key before returning it. Each part is an int, a bool and a
 * path string in SVG-style path syntax (M, C, H, V, L, Z). When CheckForIcon yields an icon, no
 * parts are built and that icon is returned as is. The getters share nothing but the inherited
 * lookup and map and never call one another, so callers may use them in any order.
 */
namespace Infragistics
{
    /// <summary>
    /// CheckForIcon and _iconsByKey are not declared in this non-partial class, so they come from
    /// PathIconsBase. Every getter below relies on both and on its two key literals matching.
    /// </summary>
    public class EMIcons : PathIconsBase
    {
        // ===============================================================
        public PathIcon GetTestIcon()
        {
            // The key "Test" is reused when storing below. If the two literals ever differ, the
            // built icon lands under a key this call never passes to CheckForIcon.
            PathIcon icon = CheckForIcon("Test");

            // A null result is the only trigger for building. Any non-null icon skips the whole
            // block and goes straight to the return.
            if (icon == null)
            {
                // A new list is made on each build, so this PathIcon never shares its parts list
                // with another getter's icon.
                CPList parts = new CPList();

                // Part 1 is the largest outline. Its points run from y 4.99866 at the top to
                // 26.6126 at the bottom, the largest y anywhere in this icon.
                parts.Add(
                    new PathIconPart(
                        -1579033,
                        false,
                        "M17.9474 4.99866H9.98633V13.6718L4.24701 23.6126C3.47721 24.9459 4.43946 26.6126 5.97906 26.6126H21.9291C23.4688 26.6126 24.431 24.9459 23.6612 23.6126L17.9474 13.7161V4.99866Z"));                                                      // W Part 1
                // Part 2 is a rounded box from x 8.06836 to 19.9518 and y 4.02478 to 8.41937. It
                // overlaps the top of part 1, whose upper edge is at y 4.99866.
                parts.Add(
                    new PathIconPart(
                        -4210753,
                        false,
                        "M8.06836 5.02478C8.06836 4.4725 8.51607 4.02478 9.06836 4.02478H18.9518C19.5041 4.02478 19.9518 4.4725 19.9518 5.02478V7.41937C19.9518 7.97166 19.5041 8.41937 18.9518 8.41937H9.06836C8.51607 8.41937 8.06836 7.97166 8.06836 7.41937V5.02478Z"));                           // W Part 2
                // Part 3 lies inside part 1: its lowest edge is at y 25.5419 against 26.6126 for
                // part 1, and its top starts at y 13.7195.
                parts.Add(
                    new PathIconPart(
                        -9481815,
                        false,
                        "M13.9167 13.7292L15.8544 13.7195C16.2088 13.7177 16.5377 13.9037 16.7188 14.2083L22.5607 24.0308C22.9572 24.6973 22.4768 25.5419 21.7013 25.5419H6.20416C5.42915 25.5419 4.94872 24.6984 5.34405 24.0318L11.1692 14.2096C11.3503 13.9043 11.6795 13.7179 12.0344 13.7197L13.9167 13.7292Z"));                  // W Part 3
                // Parts 4 to 6 are circles, each made of four curves, and they share the int
                // -1191937. Their radii step down: 1.5 here (x 13.0869 to 16.0869), 1 for part 5
                // (x 10.1382 to 12.1382) and 0.5 for part 6 (x 14.9624 to 15.9624).
                parts.Add(
                    new PathIconPart(
                        -1191937,
                        false,
                        "M16.0869 18.5632C16.0869 19.3917 15.4153 20.0632 14.5869 20.0632C13.7585 20.0632 13.0869 19.3917 13.0869 18.5632C13.0869 17.7348 13.7585 17.0632 14.5869 17.0632C15.4153 17.0632 16.0869 17.7348 16.0869 18.5632Z"));                                            // W Part 4
                parts.Add(
                    new PathIconPart(
                        -1191937,
                        false,
                        "M12.1382 21.0334C12.1382 21.5857 11.6905 22.0334 11.1382 22.0334C10.5859 22.0334 10.1382 21.5857 10.1382 21.0334C10.1382 20.4812 10.5859 20.0334 11.1382 20.0334C11.6905 20.0334 12.1382 20.4812 12.1382 21.0334Z"));                                           // W Part 5
                parts.Add(
                    new PathIconPart(
                        -1191937,
                        false,
                        "M15.9624 22.4811C15.9624 22.7572 15.7385 22.9811 15.4624 22.9811C15.1863 22.9811 14.9624 22.7572 14.9624 22.4811C14.9624 22.2049 15.1863 21.9811 15.4624 21.9811C15.7385 21.9811 15.9624 22.2049 15.9624 22.4811Z"));                                           // W Part 6

                // Both constructor values are literals, not computed from the parts. This getter
                // passes 29 as the second value, where eight others pass 28 and the paint bucket
                // passes 25.
                icon = new PathIcon(0, 29, parts);
                // Written only on the build path and only after all six parts are in the list, so
                // this method never stores a partly filled icon.
                _iconsByKey["Test"] = icon;
            }

            // Returns either what CheckForIcon supplied or the icon just built. The build path
            // cannot return null, since it always ends with a new PathIcon.
            return icon;
        }
        // ===============================================================
        public PathIcon GetTargetIcon()
        {
            // Looks up "Target"; the same literal must be used when storing below.
            PathIcon icon = CheckForIcon("Target");

            if (icon == null)
            {
                CPList parts = new CPList();

                // Parts 1 to 5 are concentric circles around about (14.928, 14.955). Part 1 spans
                // x 3.42798 to 26.428, a radius of 11.5. The later radii fall to about 9.39, 7.29,
                // 4.65 and 2.02, so the list runs strictly from largest to smallest.
                parts.Add(
                    new PathIconPart(
                        -1226087,
                        false,
                        "M26.428 14.9548C26.428 21.3061 21.2793 26.4548 14.928 26.4548C8.5767 26.4548 3.42798 21.3061 3.42798 14.9548C3.42798 8.60351 8.5767 3.45479 14.928 3.45479C21.2793 3.45479 26.428 8.60351 26.428 14.9548Z"));                        // W Part 1
                // Parts 1 to 5 alternate the ints -1226087 and -1, so no two neighbouring circles
                // share a value.
                parts.Add(
                    new PathIconPart(
                        -1,
                        false,
                        "M24.3217 14.9547C24.3217 20.1428 20.116 24.3485 14.9279 24.3485C9.73991 24.3485 5.53418 20.1428 5.53418 14.9547C5.53418 9.76671 9.73991 5.56097 14.9279 5.56097C20.116 5.56097 24.3217 9.76671 24.3217 14.9547Z"));                                      // W Part 2
                parts.Add(
                    new PathIconPart(
                        -1226087,
                        false,
                        "M22.2156 14.9547C22.2156 18.9795 18.9528 22.2423 14.928 22.2423C10.9032 22.2423 7.6405 18.9795 7.6405 14.9547C7.6405 10.9299 10.9032 7.66716 14.928 7.66716C18.9528 7.66716 22.2156 10.9299 22.2156 14.9547Z"));                                         // W Part 3
                parts.Add(
                    new PathIconPart(
                        -1,
                        false,
                        "M19.5827 14.955C19.5827 17.5257 17.4987 19.6098 14.928 19.6098C12.3572 19.6098 10.2732 17.5257 10.2732 14.955C10.2732 12.3842 12.3572 10.3002 14.928 10.3002C17.4987 10.3002 19.5827 12.3842 19.5827 14.955Z"));                                            // W Part 4
                parts.Add(
                    new PathIconPart(
                        -1226087,
                        false,
                        "M16.9487 14.9542C16.9487 16.0705 16.0437 16.9755 14.9274 16.9755C13.811 16.9755 12.906 16.0705 12.906 14.9542C12.906 13.8378 13.811 12.9328 14.9274 12.9328C16.0437 12.9328 16.9487 13.8378 16.9487 14.9542Z"));                                              // W Part 5
                // Part 6 is a thin closed shape from about (6.06, 22.29) to (15.58, 15.60). It is
                // the only part of this icon whose first value, 2141471613, is positive.
                parts.Add(
                    new PathIconPart(
                        2141471613,
                        false,
                        "M6.0625 22.2852C6.55619 22.8667 6.85488 23.1783 7.45312 23.6953L15.5781 15.5971L14.1639 14.1829L6.0625 22.2852Z"));                                                                                                       // W Part 6
                // Part 7 is one closed outline in the top-left corner, lying within roughly x 0.1
                // to 8.9 and y 0.2 to 9.1.
                parts.Add(
                    new PathIconPart(
                        -6828545,
                        false,
                        "M0.416414 4.98447L3.63691 4.07232C3.73398 4.04482 3.81073 3.97038 3.84117 3.87419L4.90224 0.521479C4.97114 0.303758 5.24836 0.23979 5.40569 0.405307L8.83592 4.01389C8.89218 4.07309 8.92189 4.15266 8.91817 4.23425L8.7257 8.45547C8.71874 8.60828 8.59792 8.73137 8.44527 8.74119L3.98028 9.02828C3.89431 9.03381 3.8101 9.00211 3.74912 8.94125L0.286254 5.48546C0.124029 5.32357 0.195903 5.04692 0.416414 4.98447Z"));                             // W Part 7
                // Part 8 is a rounded bar from about (2.93, 3.04) to (15.53, 15.65). It runs from
                // the corner outline of part 7 to the shared centre of the circles.
                parts.Add(
                    new PathIconPart(
                        -11711155,
                        false,
                        "M14.12 15.6473C14.5105 16.0378 15.1437 16.0378 15.5342 15.6473C15.9248 15.2567 15.9248 14.6236 15.5342 14.233L4.34334 3.04216C3.95281 2.65164 3.31965 2.65164 2.92912 3.04216C2.5386 3.43268 2.5386 4.06585 2.92912 4.45637L14.12 15.6473Z"));                                                             // W Part 8

                // Passes 28 with eight parts. The constructor values are literals, so changing the
                // path extents does not change them.
                icon = new PathIcon(0, 28, parts);
                // Stored only after all eight parts have been added, under the same literal
                // checked at the top.
                _iconsByKey["Target"] = icon;
            }

            // On a second call this return is reached without rebuilding whenever CheckForIcon
            // yields the stored icon.
            return icon;
        }
        // ===============================================================
        public PathIcon GetPaintbucketIcon()
        {
            // Looks up "Paintbucket" before any part is made.
            PathIcon icon = CheckForIcon("Paintbucket");

            if (icon == null)
            {
                // Part 3's path ends without Z, so its last point (11.4045, 9.59713) is not joined
                // back to its start (7.76648, 9.59713). The path goes up to y 3 and returns as an
                // open arch.
                CPList parts = new CPList();

                // Unlike every other getter in this class, all three parts use the five-argument
                // PathIconPart overload. Each passes 0 as the first value, true as the flag,
                // CPStrokeCap.Round and CPStrokeJoin.Round. Part 1 spans y 15.4028 to 22 around x
                // 18.1461. Part 2 is a four-sided outline with its corners at 4.3, 11.4 and 18.1
                // in x.
                parts.Add(
                    new PathIconPart(
                        0,
                        true,
                        Infragistics.CPStrokeCap.Round,
                        Infragistics.CPStrokeJoin.Round,
                        "M18.1461 22C19.1997 22 20.0538 21.1459 20.0538 20.0923C20.0538 19.3899 19.4179 17.8267 18.1461 15.4028L17.7836 16.1042C16.7535 18.1308 16.2384 19.4601 16.2384 20.0923C16.2384 21.1459 17.0925 22 18.1461 22Z"));
                                                                                                                                                                                                                                                                                                // W Part 1
                parts.Add(
                    new PathIconPart(
                        0,
                        true,
                        Infragistics.CPStrokeCap.Round,
                        Infragistics.CPStrokeJoin.Round,
                        "M9.30223 20.0421L4.30835 15.0482C3.82577 14.5656 3.82577 13.7832 4.30835 13.3006L11.4045 6.20441L18.146 12.9459L11.0498 20.0421C10.5672 20.5246 9.78481 20.5246 9.30223 20.0421Z"));
                                                                                                                                                                                                                             // W Part 2
                parts.Add(
                    new PathIconPart(
                        0,
                        true,
                        Infragistics.CPStrokeCap.Round,
                        Infragistics.CPStrokeJoin.Round,
                        "M7.76648 9.59713V4.70435C7.76648 3.76306 8.58089 3 9.58551 3C10.5901 3 11.4045 3.76306 11.4045 4.70435V9.59713"));
                // W Part 3

                icon = new PathIcon(0, 25, parts);
                // The PathIcon built just above passes 25 rather than 28. It is stored under
                // "Paintbucket" only after all three parts are added.
                _iconsByKey["Paintbucket"] = icon;
            }

            // Returns the stored or freshly built icon; the build path never yields null.
            return icon;
        }
        // ===============================================================
        public PathIcon GetNoIconIcon()
        {
            // Looks up "NoIcon"; the literal is repeated in the store below.
            PathIcon icon = CheckForIcon("NoIcon");

            if (icon == null)
            {
                CPList parts = new CPList();

                // The single part holds eight closed subpaths in one string, each ending in Z.
                // Together they frame x and y 3.5 to 24.5 with strokes 1.5 thick. Each side has
                // gaps between 8.15 and 10.85 and between 17.15 and 19.85.
                parts.Add(
                    new PathIconPart(
                        -4210753,
                        false,
                        "M5 8.15H3.5V5C3.5 4.17157 4.17157 3.5 5 3.5H8.15V5H5V8.15ZM23 8.15H24.5V5C24.5 4.17157 23.8284 3.5 23 3.5H19.85V5H23V8.15ZM23 10.85H24.5V17.15H23V10.85ZM23 19.85H24.5V23C24.5 23.8284 23.8284 24.5 23 24.5H19.85V23H23V19.85ZM5 10.85H3.5V17.15H5V10.85ZM5 19.85H3.5V23C3.5 23.8284 4.17157 24.5 5 24.5H8.15V23H5V19.85ZM10.85 23V24.5H17.15V23H10.85ZM17.15 5V3.5H10.85V5H17.15Z"));

                // One part is enough here; the constructor receives the list filled just above.
                icon = new PathIcon(0, 28, parts);
                // Written only when CheckForIcon returned null for this key.
                _iconsByKey["NoIcon"] = icon;
            }

            // Returns the stored or freshly built icon.
            return icon;
        }
        // ===============================================================
        public PathIcon GetCalculatorIcon()
        {
            // Looks up "Calculator"; the same literal is used when storing.
            PathIcon icon = CheckForIcon("Calculator");

            if (icon == null)
            {
                CPList parts = new CPList();

                // Parts 1 and 2 share the same left, top and right edges (x 5 to 23 from y 3).
                // Part 1 runs down to y 25, while part 2 stops at y 9. Part 3 is inset by 1 on
                // every side of part 2, covering x 6 to 22 and y 4 to 8.
                parts.Add(
                    new PathIconPart(
                        -9934744,
                        false,
                        "M5 5C5 3.89543 5.89543 3 7 3H21C22.1046 3 23 3.89543 23 5V23C23 24.1046 22.1046 25 21 25H7C5.89543 25 5 24.1046 5 23V5Z"));                            // W Part 1
                parts.Add(
                    new PathIconPart(
                        -11711155,
                        false,
                        "M5 5C5 3.89543 5.89543 3 7 3H21C22.1046 3 23 3.89543 23 5V7C23 8.10457 22.1046 9 21 9H7C5.89543 9 5 8.10457 5 7V5Z"));                              // W Part 2
                parts.Add(
                    new PathIconPart(
                        -7542921,
                        false,
                        "M6 5C6 4.44772 6.44772 4 7 4H21C21.5523 4 22 4.44772 22 5V7C22 7.55228 21.5523 8 21 8H7C6.44772 8 6 7.55228 6 7V5Z"));                              // W Part 3
                // Parts 4 to 12 form a three-by-three grid of rounded boxes, each 4 wide. Columns
                // sit at x 7 to 11, 12 to 16 and 17 to 21, and rows at y 10 to 13.6667, 14.6667 to
                // 18.3334 and 19.3333 to 23. This leaves about 1 unit between neighbours.
                parts.Add(
                    new PathIconPart(
                        -1579033,
                        false,
                        "M7 10.5C7 10.2239 7.22386 10 7.5 10H10.5C10.7761 10 11 10.2239 11 10.5V13.1667C11 13.4428 10.7761 13.6667 10.5 13.6667H7.5C7.22386 13.6667 7 13.4428 7 13.1667V10.5Z"));                            // W Part 4
                parts.Add(
                    new PathIconPart(
                        -1579033,
                        false,
                        "M12 10.5C12 10.2239 12.2239 10 12.5 10H15.5C15.7761 10 16 10.2239 16 10.5V13.1667C16 13.4428 15.7761 13.6667 15.5 13.6667H12.5C12.2239 13.6667 12 13.4428 12 13.1667V10.5Z"));                            // W Part 5
                // Part 6, top right, is the only grid box using -37266. Parts 9 and 12 below it
                // use -4210753, and the other six boxes use -1579033.
                parts.Add(
                    new PathIconPart(
                        -37266,
                        false,
                        "M17 10.5C17 10.2239 17.2239 10 17.5 10H20.5C20.7761 10 21 10.2239 21 10.5V13.1667C21 13.4428 20.7761 13.6667 20.5 13.6667H17.5C17.2239 13.6667 17 13.4428 17 13.1667V10.5Z"));                            // W Part 6
                parts.Add(
                    new PathIconPart(
                        -1579033,
                        false,
                        "M7 15.1667C7 14.8905 7.22386 14.6667 7.5 14.6667H10.5C10.7761 14.6667 11 14.8905 11 15.1667V17.8334C11 18.1095 10.7761 18.3334 10.5 18.3334H7.5C7.22386 18.3334 7 18.1095 7 17.8334V15.1667Z"));                            // W Part 7
                parts.Add(
                    new PathIconPart(
                        -1579033,
                        false,
                        "M12 15.1667C12 14.8905 12.2239 14.6667 12.5 14.6667H15.5C15.7761 14.6667 16 14.8905 16 15.1667V17.8334C16 18.1095 15.7761 18.3334 15.5 18.3334H12.5C12.2239 18.3334 12 18.1095 12 17.8334V15.1667Z"));                            // W Part 8
                parts.Add(
                    new PathIconPart(
                        -4210753,
                        false,
                        "M17 15.1667C17 14.8905 17.2239 14.6667 17.5 14.6667H20.5C20.7761 14.6667 21 14.8905 21 15.1667V17.8334C21 18.1095 20.7761 18.3334 20.5 18.3334H17.5C17.2239 18.3334 17 18.1095 17 17.8334V15.1667Z"));                            // W Part 9
                parts.Add(
                    new PathIconPart(
                        -1579033,
                        false,
                        "M7 19.8333C7 19.5572 7.22386 19.3333 7.5 19.3333H10.5C10.7761 19.3333 11 19.5572 11 19.8333V22.5C11 22.7761 10.7761 23 10.5 23H7.5C7.22386 23 7 22.7761 7 22.5V19.8333Z"));                                // W Part 10
                parts.Add(
                    new PathIconPart(
                        -1579033,
                        false,
                        "M12 19.8333C12 19.5572 12.2239 19.3333 12.5 19.3333H15.5C15.7761 19.3333 16 19.5572 16 19.8333V22.5C16 22.7761 15.7761 23 15.5 23H12.5C12.2239 23 12 22.7761 12 22.5V19.8333Z"));                                // W Part 11
                parts.Add(
                    new PathIconPart(
                        -4210753,
                        false,
                        "M17 19.8333C17 19.5572 17.2239 19.3333 17.5 19.3333H20.5C20.7761 19.3333 21 19.5572 21 19.8333V22.5C21 22.7761 20.7761 23 20.5 23H17.5C17.2239 23 17 22.7761 17 22.5V19.8333Z"));                                // W Part 12
                // Parts 13 and 14 are plain rectangles with no curves. Part 13 spans x 20 to 21
                // and y 5 to 7; part 14 spans x 18 to 19 at the same height. Both lie inside part
                // 3.
                parts.Add(
                    new PathIconPart(
                        -12026590,
                        false,
                        "M20 5H21V7H20V5Z"));                                                                                                                                                                                // W Part 13
                parts.Add(
                    new PathIconPart(
                        -12026590,
                        false,
                        "M18 5H19V7H18V5Z"));                                                                                                                                                                                // W Part 14

                // Fourteen parts go into this PathIcon, the most of any getter here.
                icon = new PathIcon(0, 28, parts);
                // Stored only after the last part is added.
                _iconsByKey["Calculator"] = icon;
            }

            // Returns the stored or freshly built icon.
            return icon;
        }
        // ===============================================================
        public PathIcon GetChatCommunicationIcon()
        {
            // Looks up "ChatCommunication"; keep this literal identical to the store key.
            PathIcon icon = CheckForIcon("ChatCommunication");

            if (icon == null)
            {
                CPList parts = new CPList();

                // Part 1 lies mostly in x 0.69 to 14.41 and y 4.96 to 14.45. A section extends
                // below it to about y 17.5 near x 7 to 8.
                parts.Add(
                    new PathIconPart(
                        -27857,
                        false,
                        "M3.30354 4.96392C1.86144 4.96392 0.692383 6.13298 0.692383 7.57508V11.8344C0.692383 13.2765 1.86144 14.4455 3.30354 14.4455H3.44524L6.92285 17.5411C7.42896 17.9916 8.21164 17.5104 8.03817 16.8554L7.39991 14.4455H11.7989C13.241 14.4455 14.4101 13.2765 14.4101 11.8344V7.57508C14.4101 6.13297 13.241 4.96392 11.7989 4.96392H3.30354Z"));                                                            // W Part 1
                // Parts 2 and 3 are rounded bars starting at x 3.31775, each about 1.31 tall. Part
                // 3 ends at x 9.39757, short of part 2's end at 11.6104.
                parts.Add(
                    new PathIconPart(
                        -11263484,
                        false,
                        "M3.97054 7.90171C3.61001 7.90171 3.31775 8.19397 3.31775 8.5545C3.31775 8.91502 3.61001 9.20729 3.97054 9.20729H10.9576C11.3181 9.20729 11.6104 8.91502 11.6104 8.5545C11.6104 8.19397 11.3181 7.90171 10.9576 7.90171H3.97054Z"));                                                                        // W Part 2
                parts.Add(
                    new PathIconPart(
                        -11263484,
                        false,
                        "M3.97054 9.8756C3.61001 9.8756 3.31775 10.1679 3.31775 10.5284C3.31775 10.8889 3.61001 11.1812 3.97054 11.1812H8.74478C9.1053 11.1812 9.39757 10.8889 9.39757 10.5284C9.39757 10.1679 9.1053 9.8756 8.74478 9.8756H3.97054Z"));                                                                        // W Part 3
                // Part 4 shares part 1's right edge (x 14.41) and bottom (y 14.4456). Its first
                // value, 419430400, is positive, unlike the rest of this icon.
                parts.Add(
                    new PathIconPart(
                        419430400,
                        false,
                        "M14.41 8.6834V12.0009C14.41 13.3511 13.3156 14.4456 11.9654 14.4456H8.83496L8.83496 12.5546C8.83496 10.553 10.5591 8.68339 12.6956 8.68339L14.41 8.6834Z"));                                                                                                                      // W Part 4
                // Part 5 spans x 9.56 to 27.31 and y 9.40 to 21.66, overlapping part 1 in x 9.56
                // to 14.41 and y 9.40 to 14.45, where part 4 also lies. Parts 6 and 7 are bars
                // inside it that share -14807748.
                parts.Add(
                    new PathIconPart(
                        -3823617,
                        false,
                        "M23.9303 9.39982C25.7956 9.39982 27.3078 10.912 27.3078 12.7773V18.2866C27.3078 20.152 25.7956 21.6641 23.9303 21.6641H22.3126L17.8144 25.6681C17.1597 26.2508 16.1473 25.6285 16.3717 24.7813L17.1973 21.6641H12.9417C11.0764 21.6641 9.56421 20.152 9.56421 18.2866V12.7773C9.56421 10.912 11.0764 9.39982 12.9417 9.39982H23.9303Z"));                                                               // W Part 5
                parts.Add(
                    new PathIconPart(
                        -14807748,
                        false,
                        "M23.0674 13.1998C23.5337 13.1998 23.9117 13.5778 23.9117 14.0442C23.9117 14.5105 23.5337 14.8885 23.0674 14.8885H14.0298C13.5635 14.8885 13.1854 14.5105 13.1854 14.0442C13.1854 13.5778 13.5635 13.1998 14.0298 13.1998H23.0674Z"));                                                                        // W Part 6
                parts.Add(
                    new PathIconPart(
                        -14807748,
                        false,
                        "M20.2384 15.753C20.7048 15.753 21.0828 16.131 21.0828 16.5974C21.0828 17.0637 20.7048 17.4417 20.2384 17.4417H14.063C13.5967 17.4417 13.2187 17.0637 13.2187 16.5974C13.2187 16.131 13.5967 15.753 14.063 15.753H20.2384Z"));                                                                        // W Part 7
                // Seven parts go into this PathIcon with 28 as the second value.
                icon = new PathIcon(0, 28, parts);
                // Written only after all seven parts are in place.
                _iconsByKey["ChatCommunication"] = icon;
            }

            // Returns the stored or freshly built icon.
            return icon;
        }
        // ===============================================================
        public PathIcon GetClockSchemaIcon()
        {
            // Looks up "ClockSchema"; the literal is reused when storing.
            PathIcon icon = CheckForIcon("ClockSchema");

            if (icon == null)
            {
                CPList parts = new CPList();

                // Parts 1 and 2 are circles centred at (14, 14). Part 1 spans 3 to 25 (radius 11)
                // and part 2 spans 5 to 23 (radius 9).
                parts.Add(
                    new PathIconPart(
                        -37266,
                        false,
                        "M25 14C25 20.0751 20.0751 25 14 25C7.92487 25 3 20.0751 3 14C3 7.92487 7.92487 3 14 3C20.0751 3 25 7.92487 25 14Z"));
                parts.Add(
                    new PathIconPart(
                        -1313281,
                        false,
                        "M23 14C23 18.9706 18.9706 23 14 23C9.02944 23 5 18.9706 5 14C5 9.02944 9.02944 5 14 5C18.9706 5 23 9.02944 23 14Z"));
                // Part 3 is an L-shaped outline with corners rounded by radius 1. A vertical bar
                // at x 13 to 15 runs from y 8 down to 15 and joins a horizontal bar at y 13 to 15
                // reaching x 19.
                parts.Add(
                    new PathIconPart(
                        -9079435,
                        false,
                        "M14 8C13.4477 8 13 8.44772 13 9V14C13 14.5523 13.4477 15 14 15L18 15C18.5523 15 19 14.5523 19 14C19 13.4477 18.5523 13 18 13H15V9C15 8.44772 14.5523 8 14 8Z"));
                // Part 4 holds two circles in one string, both centred at (14, 14). The first has
                // radius 9, like part 2, and the second has radius 8. Each starts at its bottom
                // point and turns the same way.
                parts.Add(
                    new PathIconPart(
                        1285671148,
                        false,
                        "M14 23C18.9706 23 23 18.9706 23 14C23 9.02944 18.9706 5 14 5C9.02944 5 5 9.02944 5 14C5 18.9706 9.02944 23 14 23ZM14 22C18.4183 22 22 18.4183 22 14C22 9.58172 18.4183 6 14 6C9.58172 6 6 9.58172 6 14C6 18.4183 9.58172 22 14 22Z"));
                // Part 5 covers the corner of part 3, within x 13 to 16.2676 and y 11.7325 to 15.
                parts.Add(
                    new PathIconPart(
                        -11053225,
                        false,
                        "M15 13V12C14.7058 11.8298 14.3643 11.7325 14 11.7325C13.6357 11.7325 13.2942 11.8298 13 12V14C13 14.5523 13.4478 15 14 15C14.0453 15 14.09 14.997 14.1337 14.9911C14.1775 14.997 14.2222 15 14.2676 15H16C16.1701 14.7059 16.2676 14.3643 16.2676 14C16.2676 13.6357 16.1701 13.2942 16 13H15Z"));
                // Part 6 is a circle of radius 1.5 at (14, 14) and reuses part 1's value -37266.
                parts.Add(
                    new PathIconPart(
                        -37266,
                        false,
                        "M15.5 14C15.5 13.1716 14.8284 12.5 14 12.5C13.1716 12.5 12.5 13.1716 12.5 14C12.5 14.8284 13.1716 15.5 14 15.5C14.8284 15.5 15.5 14.8284 15.5 14Z"));
                // Parts 7 to 10 are four rounded ticks, each 1 by 2, sharing 2134667940. They sit
                // at the top (y 5.5 to 7.5), right (x 20.5 to 22.5), bottom (y 20.5 to 22.5) and
                // left (x 5.5 to 7.5), each centred on x = 14 or y = 14.
                parts.Add(
                    new PathIconPart(
                        2134667940,
                        false,
                        "M13.5 6C13.5 5.72386 13.7239 5.5 14 5.5C14.2761 5.5 14.5 5.72386 14.5 6V7C14.5 7.27614 14.2761 7.5 14 7.5C13.7239 7.5 13.5 7.27614 13.5 7V6Z"));
                parts.Add(
                    new PathIconPart(
                        2134667940,
                        false,
                        "M22 13.5C22.2761 13.5 22.5 13.7239 22.5 14C22.5 14.2761 22.2761 14.5 22 14.5H21C20.7239 14.5 20.5 14.2761 20.5 14C20.5 13.7239 20.7239 13.5 21 13.5H22Z"));
                parts.Add(
                    new PathIconPart(
                        2134667940,
                        false,
                        "M14.5 22C14.5 22.2761 14.2761 22.5 14 22.5C13.7239 22.5 13.5 22.2761 13.5 22V21C13.5 20.7239 13.7239 20.5 14 20.5C14.2761 20.5 14.5 20.7239 14.5 21V22Z"));
                parts.Add(
                    new PathIconPart(
                        2134667940,
                        false,
                        "M6 14.5C5.72386 14.5 5.5 14.2761 5.5 14C5.5 13.7239 5.72386 13.5 6 13.5H7C7.27614 13.5 7.5 13.7239 7.5 14C7.5 14.2761 7.27614 14.5 7 14.5H6Z"));
                // Ten parts go into this PathIcon.
                icon = new PathIcon(0, 28, parts);
                // Stored under "ClockSchema" only after all ten parts are added.
                _iconsByKey["ClockSchema"] = icon;
            }

            // Returns the stored or freshly built icon.
            return icon;
        }
        // ===============================================================
        public PathIcon GetComputerServerIcon()
        {
            // Looks up "ComputerServer"; keep it matched with the store key.
            PathIcon icon = CheckForIcon("ComputerServer");

            if (icon == null)
            {
                CPList parts = new CPList();

                // Parts 1, 4 and 7 are three stacked rounded bands, all spanning x 4 to 24. They
                // sit at y 4 to 10.6667, 10.6666 to 17.3333 and 17.3334 to 24. Each is about 6.667
                // tall, so together they fill y 4 to 24.
                parts.Add(
                    new PathIconPart(
                        -9934744,
                        false,
                        "M4 6C4 4.89543 4.89543 4 6 4H22C23.1046 4 24 4.89543 24 6V8.66667C24 9.77124 23.1046 10.6667 22 10.6667H6C4.89543 10.6667 4 9.77124 4 8.66667V6Z"));                                         // W Part 1
                // Each band is followed by a circle of radius 1.11111 at x 7.33328 and a bar from
                // x 10.536 to 21.7778. Both are centred on the band's mid-line at y 7.33328,
                // 13.9999 or 20.6667.
                parts.Add(
                    new PathIconPart(
                        -11276132,
                        false,
                        "M8.44439 7.33328C8.44439 7.94693 7.94693 8.44439 7.33328 8.44439C6.71963 8.44439 6.22217 7.94693 6.22217 7.33328C6.22217 6.71963 6.71963 6.22217 7.33328 6.22217C7.94693 6.22217 8.44439 6.71963 8.44439 7.33328Z"));                                            // W Part 2
                parts.Add(
                    new PathIconPart(
                        -4210753,
                        false,
                        "M10.536 7.33328C10.536 6.71963 11.0335 6.22217 11.6471 6.22217H20.6667C21.2803 6.22217 21.7778 6.71963 21.7778 7.33328C21.7778 7.94693 21.2803 8.44439 20.6667 8.44439H11.6471C11.0335 8.44439 10.536 7.94693 10.536 7.33328Z"));                                      // W Part 3
                // The middle band uses -11711155, while the outer two share -9934744. Its circle,
                // part 5, uses -17577, whereas parts 2 and 8 share -11276132.
                parts.Add(
                    new PathIconPart(
                        -11711155,
                        false,
                        "M4 12.6666C4 11.5621 4.89543 10.6666 6 10.6666H22C23.1046 10.6666 24 11.5621 24 12.6666V15.3333C24 16.4379 23.1046 17.3333 22 17.3333H6C4.89543 17.3333 4 16.4379 4 15.3333V12.6666Z"));                      // W Part 4
                parts.Add(
                    new PathIconPart(
                        -17577,
                        false,
                        "M8.44439 13.9999C8.44439 14.6136 7.94693 15.111 7.33328 15.111C6.71963 15.111 6.22217 14.6136 6.22217 13.9999C6.22217 13.3863 6.71963 12.8888 7.33328 12.8888C7.94693 12.8888 8.44439 13.3863 8.44439 13.9999Z"));                                              // W Part 5
                parts.Add(
                    new PathIconPart(
                        -4210753,
                        false,
                        "M10.536 13.9999C10.536 13.3863 11.0335 12.8888 11.6471 12.8888H20.6667C21.2803 12.8888 21.7778 13.3863 21.7778 13.9999C21.7778 14.6136 21.2803 15.111 20.6667 15.111H11.6471C11.0335 15.111 10.536 14.6136 10.536 13.9999Z"));                                 // W Part 6
                parts.Add(
                    new PathIconPart(
                        -9934744,
                        false,
                        "M4 19.3334C4 18.2288 4.89543 17.3334 6 17.3334H22C23.1046 17.3334 24 18.2288 24 19.3334V22C24 23.1046 23.1046 24 22 24H6C4.89543 24 4 23.1046 4 22V19.3334Z"));                                        // W Part 7
                parts.Add(
                    new PathIconPart(
                        -11276132,
                        false,
                        "M8.44439 20.6667C8.44439 21.2803 7.94693 21.7778 7.33328 21.7778C6.71963 21.7778 6.22217 21.2803 6.22217 20.6667C6.22217 20.053 6.71963 19.5555 7.33328 19.5555C7.94693 19.5555 8.44439 20.053 8.44439 20.6667Z"));                                          // W Part 8
                parts.Add(
                    new PathIconPart(
                        -4210753,
                        false,
                        "M10.536 20.6668C10.536 20.0531 11.0335 19.5557 11.6471 19.5557H20.6667C21.2803 19.5557 21.7778 20.0531 21.7778 20.6668C21.7778 21.2804 21.2803 21.7779 20.6667 21.7779H11.6471C11.0335 21.7779 10.536 21.2804 10.536 20.6668Z"));                                    // W Part 9

                // Nine parts go in, three per band, in top-to-bottom order.
                icon = new PathIcon(0, 28, parts);
                // Stored only after all nine parts are added.
                _iconsByKey["ComputerServer"] = icon;
            }

            // Returns the stored or freshly built icon.
            return icon;
        }
        // ===============================================================
        public PathIcon GetDocumentIcon()
        {
            // Looks up "Document"; the literal is reused below.
            PathIcon icon = CheckForIcon("Document");

            if (icon == null)
            {
                CPList parts = new CPList();

                // Part 1 spans x 5.26 to 22.77 and y 3.39 to 24.39. Its top-right corner is cut by
                // a diagonal from (16.5928, 3.3887) to (22.7637, 8.99825). Part 2 sits under that
                // diagonal, within x 16.63 to 22.77 and y 3.39 to 8.94.
                parts.Add(
                    new PathIconPart(
                        -2500135,
                        false,
                        "M22.7637 8.99825L22.7711 22.3848C22.7711 23.4923 21.8807 24.3877 20.7632 24.3877H7.27906C6.1691 24.3877 5.27115 23.4923 5.27115 22.3848L5.26367 5.39158C5.26367 4.28413 6.15663 3.3887 7.27158 3.3887H16.5928L22.7637 8.99825Z"));      // W Part 1
                parts.Add(
                    new PathIconPart(
                        -5921371,
                        false,
                        "M22.7708 8.93987H18.1664C17.3183 8.93987 16.6324 8.31631 16.6324 7.55058L16.6299 3.3877L22.7708 8.93987Z"));                                                                                                                      // W Part 2
                // Parts 3, 4 and 6 are rounded bars 2 tall sharing -11053225. Part 5 is a box 4
                // wide and 5 tall at x 9 to 13 and y 11 to 16, to the left of bars 6 and 4.
                parts.Add(
                    new PathIconPart(
                        -11053225,
                        false,
                        "M9 18C9 17.4477 9.44772 17 10 17H14C14.5523 17 15 17.4477 15 18C15 18.5523 14.5523 19 14 19H10C9.44772 19 9 18.5523 9 18Z"));                                                                                                     // W Part 3
                parts.Add(
                    new PathIconPart(
                        -11053225,
                        false,
                        "M14 15C14 14.4477 14.4477 14 15 14H18C18.5523 14 19 14.4477 19 15C19 15.5523 18.5523 16 18 16H15C14.4477 16 14 15.5523 14 15Z"));                                                                                                     // W Part 4
                parts.Add(
                    new PathIconPart(
                        -3823617,
                        false,
                        "M9 12C9 11.4477 9.44772 11 10 11H12C12.5523 11 13 11.4477 13 12V15C13 15.5523 12.5523 16 12 16H10C9.44772 16 9 15.5523 9 15V12Z"));                                                                                                 // W Part 5
                parts.Add(
                    new PathIconPart(
                        -11053225,
                        false,
                        "M14 12C14 11.4477 14.4477 11 15 11H18C18.5523 11 19 11.4477 19 12C19 12.5523 18.5523 13 18 13H15C14.4477 13 14 12.5523 14 12Z"));                                                                                                     // W Part 6

                // Six parts go into this PathIcon.
                icon = new PathIcon(0, 28, parts);
                // Written only on the build path, after the list is complete.
                _iconsByKey["Document"] = icon;
            }

            // Returns the stored or freshly built icon.
            return icon;
        }
        // ===============================================================
        public PathIcon GetFolderIcon()
        {
            // Looks up "Folder"; the literal is reused when storing.
            PathIcon icon = CheckForIcon("Folder");

            if (icon == null)
            {
                CPList parts = new CPList();

                // Part 1 spans x 4 to 24 and y 5.67 to 22.33, with a step along its top edge from
                // (11.9051, 5.66669) down to (13.5665, 7.63092).
                parts.Add(
                    new PathIconPart(
                        -2053784,
                        false,
                        "M5.51549 22.3334C4.68008 22.3334 4 21.6763 4 20.8689V7.1311C4 6.32373 4.68008 5.66669 5.51549 5.66669H11.9051L13.5665 7.63092H22.4848C23.3205 7.63092 24 8.28768 24 9.09533V20.8689C24 21.6763 23.3205 22.3334 22.4848 22.3334H5.51549Z"));        // W Part 1
                // Part 2 shares part 1's bottom edge at y 22.3333 and its sides at x 4 and 24. Its
                // top starts lower, at y 9.55554, so only part 1 reaches above that line.
                parts.Add(
                    new PathIconPart(
                        -11888,
                        false,
                        "M5.51375 22.3333H22.4865C23.3214 22.3324 24 21.6757 24 20.8689V11.3555C24 10.3614 23.1941 9.55554 22.2 9.55554H5.8C4.80589 9.55554 4 10.3614 4 11.3555V20.8689C4 21.6757 4.67914 22.3324 5.51375 22.3333Z"));                                                                                                        // W Part 2

                // Two parts go into this PathIcon, the fewest after the single-part NoIcon.
                icon = new PathIcon(0, 28, parts);
                // Stored only after both parts are added.
                _iconsByKey["Folder"] = icon;
            }

            // Returns the stored or freshly built icon; the build path never yields null.
            return icon;
        }
    }
}
