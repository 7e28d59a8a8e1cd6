#!/usr/bin/env python3
"""Test helper: asks the shown X window whose title starts with argv[1] to close, as a window
manager's close button does (WM_DELETE_WINDOW). Exits 1 if no such window is shown."""
import ctypes
import sys

x = ctypes.cdll.LoadLibrary("libX11.so.6")
x.XOpenDisplay.restype = ctypes.c_void_p
x.XDefaultRootWindow.restype = ctypes.c_ulong
x.XInternAtom.restype = ctypes.c_ulong
display = ctypes.c_void_p(x.XOpenDisplay(None))


class ClientMessage(ctypes.Structure):
    _fields_ = [("type", ctypes.c_int), ("serial", ctypes.c_ulong), ("send_event", ctypes.c_int),
                ("display", ctypes.c_void_p), ("window", ctypes.c_ulong), ("message_type", ctypes.c_ulong),
                ("format", ctypes.c_int), ("data", ctypes.c_long * 5), ("pad", ctypes.c_long * 24)]


class Attributes(ctypes.Structure):
    _fields_ = [("geometry", ctypes.c_int * 6), ("visual", ctypes.c_void_p), ("root", ctypes.c_ulong),
                ("gravity", ctypes.c_int * 4), ("planes", ctypes.c_ulong * 2), ("save_under", ctypes.c_int),
                ("colormap", ctypes.c_ulong), ("map_installed", ctypes.c_int), ("map_state", ctypes.c_int),
                ("pad", ctypes.c_long * 16)]


def shown(w):
    attributes = Attributes()
    return x.XGetWindowAttributes(display, ctypes.c_ulong(w), ctypes.byref(attributes)) and attributes.map_state == 2


def windows(parent):
    root, up, children, count = ctypes.c_ulong(), ctypes.c_ulong(), ctypes.POINTER(ctypes.c_ulong)(), ctypes.c_uint()
    x.XQueryTree(display, ctypes.c_ulong(parent), ctypes.byref(root), ctypes.byref(up), ctypes.byref(children), ctypes.byref(count))
    for i in range(count.value):
        yield children[i]
        yield from windows(children[i])


for w in windows(x.XDefaultRootWindow(display)):
    name = ctypes.c_char_p()
    if x.XFetchName(display, ctypes.c_ulong(w), ctypes.byref(name)) and name.value.decode("latin-1").startswith(sys.argv[1]) and shown(w):
        protocols = x.XInternAtom(display, b"WM_PROTOCOLS", 0)
        event = ClientMessage(type=33, window=w, message_type=protocols, format=32)
        event.data[0] = x.XInternAtom(display, b"WM_DELETE_WINDOW", 0)
        x.XSendEvent(display, ctypes.c_ulong(w), 0, 0, ctypes.byref(event))
        x.XFlush(display)
        sys.exit(0)
sys.exit(1)
