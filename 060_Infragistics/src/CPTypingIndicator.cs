/*
 * Animates three dots as a typing indicator: one dot at a time is drawn at rest opacity and
 * dropped by half a dot, while the others sit faded at 0.1. SetIsTyping starts or stops a
 * self-repeating chain in which AnimateTypng advances _currentIndex and animates a relayout, and
 * SizeChanged turns the index into positions and opacities.
 */
using System;

namespace Infragistics
{
    public class CPTypingIndicator : CPViewBase
    {
        CPCircleView _circle1;
        CPCircleView _circle2;
        CPCircleView _circle3;
        double _opacityState1;
        double _opacityState2;
        int _currentIndex;
        bool _isTyping;

        public CPTypingIndicator(string contextId) : base(contextId)
        {
            _circle1 = new CPCircleView(contextId);
            _circle1.SetBackgroundColor(CurrentTheme.ForegroundColor.Native);
            AddSubview(_circle1);

            _circle2 = new CPCircleView(contextId);
            _circle2.SetBackgroundColor(CurrentTheme.ForegroundColor.Native);
            AddSubview(_circle2);

            _circle3 = new CPCircleView(contextId);
            _circle3.SetBackgroundColor(CurrentTheme.ForegroundColor.Native);
            AddSubview(_circle3);

            _currentIndex = 0;
            _opacityState1 = CurrentTheme.RestOpacity;
            _opacityState2 = 0.1;
        }

        void AnimateTypng()
        {
            // Index cycles 0, 1, 2, 0; since it advances before the first animation, the second
            // dot is the first one highlighted.
            if (_currentIndex == 2)
                _currentIndex = 0;
            else
                _currentIndex += 1;

            // The relayout inside Animate moves the highlight over a 0.2 duration; the completion
            // handler restarts the cycle only if the animation finished and typing is still on.
            Animate(0.2, new ExecutionBlock(delegate
            {
                TriggerSizeChanged();
            }), new ExecutionBoolBlock(delegate (bool finished)
            {
                if (finished && _isTyping)
                    AnimateTypng();
            }));
        }

        public void SetIsTyping(bool isTyping)
        {
            if (isTyping)
            {
                // This guard keeps a second call with true from starting a parallel animation
                // chain.
                if (!_isTyping)
                {
                    _isTyping = true;
                    AnimateTypng();
                }
            }
            else
            {
                _isTyping = false;
                StopAnimation(false);
            }
        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            // Sizes follow width only. With w 100, dots are 15 wide and padding is at least 10, so
            // with padding 10 the row is 65 wide and starts at x 17.5.
            double s = w;
            double dotsize = (double)(s * .15);
            double padding = (double)Math.Max(s * .1, CurrentTheme.Padding3);

            double yStart = ((h - dotsize) / 2);
            double wStart = (dotsize * 3) + padding + padding;
            double xStart = (w - wStart) / 2;
            double o1 = 0;
            double o2 = 0;
            double o3 = 0;
            double yMargin1 = 0;
            double yMargin2 = 0;
            double yMargin3 = 0;
            double jump = dotsize / 2;

            if (_currentIndex == 0)
            {
                o1 = _opacityState1;
                o2 = _opacityState2;
                o3 = _opacityState2;
                yMargin1 = jump;
            }
            else if (_currentIndex == 1)
            {
                o1 = _opacityState2;
                o2 = _opacityState1;
                o3 = _opacityState2;
                yMargin2 = jump;
            }
            else if (_currentIndex == 2)
            {
                o1 = _opacityState2;
                o2 = _opacityState2;
                o3 = _opacityState1;
                yMargin3 = jump;
            }

            MeasureView(_circle1, xStart, yStart + yMargin1, dotsize, dotsize, o1);
            xStart += dotsize + padding;

            MeasureView(_circle2, xStart, yStart + yMargin2, dotsize, dotsize, o2);
            xStart += dotsize + padding;

            MeasureView(_circle3, xStart, yStart + yMargin3, dotsize, dotsize, o3);
        }

        public override void Unload()
        {
            base.Unload();
            // Clears _isTyping so the completion handler stops restarting the animation.
            SetIsTyping(false);
        }
    }
}
