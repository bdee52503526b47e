#!/usr/bin/python3
"""Stand-in for Windows' case-insensitive file system: a FUSE view over a real folder in which
each part of a path is resolved without regard to case (OPENMODU.FIX finds openmodu.fix,
RENLAVIO.exe finds renlavio.exe); a name that does not exist yet is created as given. A folder
lists its names sorted without regard to case, as Windows' file system does.

    /usr/bin/python3 ciview.py FOLDER MOUNTPOINT        (runs in the background; fusermount -u MOUNTPOINT)
"""
import errno, os, sys
from fusepy import FUSE, FuseOSError, Operations


class CaseInsensitiveView(Operations):
    def __init__(self, root):
        self.root = os.path.realpath(root)

    def _real(self, path):
        real = self.root
        for part in [p for p in path.split('/') if p]:
            candidate = os.path.join(real, part)
            if not os.path.lexists(candidate) and os.path.isdir(real):
                lower = part.lower()
                for name in os.listdir(real):
                    if name.lower() == lower:
                        candidate = os.path.join(real, name)
                        break
            real = candidate
        return real

    def access(self, path, mode):
        if not os.access(self._real(path), mode):
            raise FuseOSError(errno.EACCES)

    def getattr(self, path, fh=None):
        st = os.lstat(self._real(path))
        return {k: getattr(st, k) for k in ('st_atime', 'st_ctime', 'st_gid', 'st_mode', 'st_mtime',
                                             'st_nlink', 'st_size', 'st_uid')}

    def readdir(self, path, fh):
        return ['.', '..'] + sorted(os.listdir(self._real(path)), key=str.upper)

    def readlink(self, path):
        return os.readlink(self._real(path))

    def statfs(self, path):
        st = os.statvfs(self._real(path))
        return {k: getattr(st, k) for k in ('f_bavail', 'f_bfree', 'f_blocks', 'f_bsize', 'f_favail',
                                             'f_ffree', 'f_files', 'f_flag', 'f_frsize', 'f_namemax')}

    def chmod(self, path, mode):
        os.chmod(self._real(path), mode)

    def chown(self, path, uid, gid):
        os.chown(self._real(path), uid, gid)

    def utimens(self, path, times=None):
        os.utime(self._real(path), times)

    def mkdir(self, path, mode):
        os.mkdir(self._real(path), mode)

    def rmdir(self, path):
        os.rmdir(self._real(path))

    def unlink(self, path):
        os.unlink(self._real(path))

    def symlink(self, target, source):
        os.symlink(source, self._real(target))

    def link(self, target, source):
        os.link(self._real(source), self._real(target))

    def rename(self, old, new):
        os.rename(self._real(old), self._real(new))

    def open(self, path, flags):
        return os.open(self._real(path), flags)

    def create(self, path, mode, fi=None):
        return os.open(self._real(path), os.O_WRONLY | os.O_CREAT | os.O_TRUNC, mode)

    def read(self, path, length, offset, fh):
        os.lseek(fh, offset, os.SEEK_SET)
        return os.read(fh, length)

    def write(self, path, buf, offset, fh):
        os.lseek(fh, offset, os.SEEK_SET)
        return os.write(fh, buf)

    def truncate(self, path, length, fh=None):
        with open(self._real(path), 'r+') as f:
            f.truncate(length)

    def flush(self, path, fh):
        return os.fsync(fh)

    def release(self, path, fh):
        return os.close(fh)

    def fsync(self, path, datasync, fh):
        return os.fsync(fh)


if __name__ == '__main__':
    FUSE(CaseInsensitiveView(sys.argv[1]), sys.argv[2], foreground=False, nothreads=True, allow_other=True,
         attr_timeout=0, entry_timeout=0, negative_timeout=0)
