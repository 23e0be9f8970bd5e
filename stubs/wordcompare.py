# Helper of the Word stand-in (stubs/Word.vb), which runs it for Document.Compare with Debian's
# python3 and python3-uno: python3 wordcompare.py ORIGINAL REVISED RESULT
# Loads REVISED hidden in a headless soffice of its own (profile under the temp folder, an accept
# pipe), compares it against ORIGINAL with .uno:CompareDocuments (ORIGINAL's words that REVISED
# lacks become tracked deletions, REVISED's new words tracked insertions) and stores the result as
# a Word document at RESULT.
import os, shutil, subprocess, sys, tempfile, time, uuid
import uno
from com.sun.star.beans import PropertyValue


def prop(name, value):
    p = PropertyValue()
    p.Name, p.Value = name, value
    return p


def url(path):
    return uno.systemPathToFileUrl(os.path.abspath(path))


def connect(office, pipe):
    local = uno.getComponentContext()
    resolver = local.ServiceManager.createInstanceWithContext("com.sun.star.bridge.UnoUrlResolver", local)
    for _ in range(240):
        try:
            return resolver.resolve("uno:pipe,name=%s;urp;StarOffice.ComponentContext" % pipe)
        except Exception:
            if office.poll() is not None:
                raise SystemExit("soffice ended before it could be reached")
            time.sleep(0.5)
    raise SystemExit("soffice could not be reached")


def main(original, revised, result):
    work = tempfile.mkdtemp(prefix="wordcompare-")
    pipe = "wordcompare" + uuid.uuid4().hex
    office = subprocess.Popen(["soffice", "-env:UserInstallation=" + url(os.path.join(work, "profile")),
                               "--headless", "--invisible", "--norestore", "--nologo",
                               "--accept=pipe,name=%s;urp;" % pipe],
                              stdout=subprocess.DEVNULL, stderr=subprocess.DEVNULL)
    desktop = None
    try:
        ctx = connect(office, pipe)
        desktop = ctx.ServiceManager.createInstanceWithContext("com.sun.star.frame.Desktop", ctx)
        doc = desktop.loadComponentFromURL(url(revised), "_blank", 0, (prop("Hidden", True),))
        if doc is None:
            raise SystemExit("LibreOffice could not open " + revised)
        dispatcher = ctx.ServiceManager.createInstanceWithContext("com.sun.star.frame.DispatchHelper", ctx)
        dispatcher.executeDispatch(doc.getCurrentController().getFrame(), ".uno:CompareDocuments", "", 0,
                                   (prop("URL", url(original)),))
        doc.storeToURL(url(result), (prop("FilterName", "MS Word 2007 XML"),))
        doc.close(True)
    finally:
        try:
            desktop.terminate()
        except Exception:
            office.kill()
        try:
            office.wait(30)
        except subprocess.TimeoutExpired:
            office.kill()
        shutil.rmtree(work, ignore_errors=True)


if __name__ == "__main__":
    main(*sys.argv[1:4])
