/*
 * Coordinates touch input within one context. Manager returns one instance per context id, stored
 * through CPContextManager. The instance records the id of the touch device in use, with -1
 * meaning none, along with a multi-touch flag. It also keeps a list of InteractivePanel objects
 * registered for the current gesture. Intercept offers a move, given in the captured panel's
 * coordinates, to the other registered panels, newest first, and clears the list once one of them
 * takes the move.
 */
using System;

using System.Collections.Generic;


using System.Windows;

using System.Windows.Input;


namespace Infragistics
{
    public class UIEventManager

    {

        public const String ContextManagerKey = "UIEventManager";

        String _contextId;

        public static UIEventManager Manager(String contextId)

        {

            // Reuses the instance registered for this context, or creates and registers one, so
            // each context id gets a single manager.
            UIEventManager manager = (UIEventManager)CPContextManager.CheckForManager(contextId, UIEventManager.ContextManagerKey);

            if (manager == null)

            {

                manager = (UIEventManager)CPContextManager.RegisterManagerForContext(contextId, UIEventManager.ContextManagerKey, new UIEventManager(contextId));

            }

            return manager;

        }

        List<InteractivePanel> _panels = new List<InteractivePanel>();

        int _currentTouchDevice = -1;

        bool _hasMultipleTouches = false;


        public UIEventManager(String contextId)

        {

            _contextId = contextId;



        }

        public string ContextId

        {

            get { return _contextId; }

        }

        public void SetCurrentTouchDevice(int deviceId)

        {

            _currentTouchDevice = deviceId;

        }

        public bool HasMultipleTouches

        {

            get

            {

                return _hasMultipleTouches;

            }

            set

            {

                _hasMultipleTouches = value;

            }

        }
        /// <summary>
        /// Resets to the no-touch state: the device id returns to -1 and the multi-touch flag is
        /// cleared.
        /// </summary>
        public void ClearTouchCount()

        {

            _currentTouchDevice = -1;

            _hasMultipleTouches = false;

        }
        public bool IsCurrentTouch(int deviceId)

        {

            return (_currentTouchDevice == deviceId);

        }

        public bool HasCurrentTouch()

        {

            // The value -1 marks that no device is current, so any other id counts as an active
            // touch.
            return (_currentTouchDevice != -1);

        }

        #region Interceptions

        public void RegisterPanel(InteractivePanel panel)

        {

            _panels.Add(panel);

        }

        public void Clear()

        {

            _panels.Clear();

        }

        /// <summary>
        /// x and y hold the touch points in capturedPanel's coordinates, and y must be at least as
        /// long as x. The single-point path reads only the first point, so it needs at least one.
        /// Panels are asked one by one until one returns true.
        /// </summary>
        public bool Intercept(Double[] x, Double[] y, InteractivePanel capturedPanel, TouchDevice device)

        {

            bool intercept = false;

            int count = x.Length;

            // Go in reverve order so it takes the panel closest to the head

            for (int i = _panels.Count - 1; i >= 0; i--)

            {

                InteractivePanel p = _panels[i];

                // The captured panel is skipped, so a move is offered only to other panels.
                if (p != capturedPanel)

                {

                    // Does this panel's rectangle intersect with this point?

                    // Adjust the point to be relative to this panels location

                    Double[] px = new Double[count];

                    Double[] py = new Double[count];

                    for (int j = 0; j < count; j++)

                    {

                        // Each point is translated from the captured panel into this panel's
                        // coordinates before the panel is asked.
                        Point point = capturedPanel.TranslatePoint(new Point(x[j], y[j]), p);

                        px[j] = point.X;

                        py[j] = point.Y;

                    }

                    // Only panels that handle touch events receive every point, and only when a
                    // device is given. All other panels get just the first point.
                    if (p.HandlesTouchEvents && device != null)

                    {

                        intercept = p.InterceptMove(px, py, device);

                    }

                    else

                    {

                        intercept = p.InterceptMove(px[0], py[0], device);

                    }

                    if (intercept)

                    {

                        break;

                    }

                }

            }

            // Once a panel takes the gesture, the whole list is cleared, so panels must register
            // again for the next gesture.
            if (intercept)

            {

                // Remove all registered panels, we're about to start a new gesture

                Clear();

            }

            return intercept;

        }

        public bool Intercept(Double x, Double y, InteractivePanel capturedPanel, TouchDevice device)

        {

            // Wraps the single point in one-element arrays and passes them to the array overload.
            Double[] px = new Double[1];

            px[0] = x;

            Double[] py = new Double[1];

            py[0] = y;

            return Intercept(px, py, capturedPanel, device);

        }
        #endregion

    }

}
