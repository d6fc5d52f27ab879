// Stand-in for the Windows API Code Pack's taskbar support: there is no Windows taskbar here.
// Each window's taskbar button is plain state (progress state, overlay icon), kept by window handle,
// so what a program sets can be read back; the progress value is taken and not shown.
using System;
using System.Collections.Generic;
using System.Drawing;

namespace Microsoft.WindowsAPICodePack.Shell.Taskbar
{
  public enum TaskbarButtonProgressState
  {
    NoProgress = 0,
    Indeterminate = 1,
    Normal = 2,
    Error = 4,
    Paused = 8
  }

  public class TaskbarButton
  {
    private static readonly Dictionary<IntPtr, TaskbarButton> s_Buttons = new Dictionary<IntPtr, TaskbarButton>();

    // The button of the window with this handle.
    public static TaskbarButton For(IntPtr windowHandle)
    {
      lock (s_Buttons)
      {
        TaskbarButton button;
        if (!s_Buttons.TryGetValue(windowHandle, out button)) s_Buttons[windowHandle] = button = new TaskbarButton();
        return button;
      }
    }

    public TaskbarButtonProgressState ProgressState { get; set; }
    public Icon OverlayIcon { get; private set; }

    public void SetProgressValue(int value, int maximum)
    {
    }

    // null clears the overlay.
    public void SetOverlayIcon(Icon icon)
    {
      OverlayIcon = icon;
    }
  }
}
