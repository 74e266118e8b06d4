#!/usr/bin/env python3
"""Stand-in for the controlled-rate freezer (CRF) on a serial port.

It opens a pseudo-terminal, links its port end to the path given with --link, prints that path,
and answers on it as the unit does: the '**'-framed commands of Serial.vb (length byte, payload,
XOR and ADD checksums) and Modbus RTU register reads and writes (functions 3, 4 and 16, CRC-16).
Every reply is computed from the state it keeps: unit data, head records, ten stored profiles and
a working profile, the unit state, P/I/D terms and registers. A started profile runs over time:
the set point steps through its segments and the plate temperature follows it.
See README.md beside this file for the choices it makes.
"""
import argparse
import os
import select
import struct
import sys
import time
import tty

READY, RUNNING, STOPPED, PAUSED, CONTINUE, DIAGNOSTICS, INITIALISING, END = 5, 0, 1, 2, 3, 4, 6, 7
SEG_END, SEG_RATE, SEG_TIME, SEG_DWELL, SEG_STEP, SEG_WAIT, SEG_CALL = 0, 1, 2, 3, 4, 5, 200
SEG_TYPES = (SEG_END, SEG_RATE, SEG_TIME, SEG_DWELL, SEG_STEP, SEG_WAIT, SEG_CALL)
MAX_SEGMENTS = 25
FACTORY_SAVE = 1763


class UnitError(Exception):
    """A refused command; code is one of Serial.DecodeError's."""

    def __init__(self, code):
        Exception.__init__(self, code)
        self.code = code


def s16(msb, lsb, scale):
    value = msb * 256 + lsb
    if value > 32768:
        value -= 65536
    return value / scale


def b16(value, scale):
    scaled = int(round(value * scale))
    if scaled < 0:
        scaled += 65536
    return [(scaled >> 8) & 0xFF, scaled & 0xFF]


def crc16(data):
    crc = 0xFFFF
    for b in data:
        crc ^= b
        for _ in range(8):
            crc = (crc >> 1) ^ 0xA001 if crc & 1 else crc >> 1
    return crc


class Segment:
    def __init__(self, kind, param, target, uio=0):
        self.kind, self.param, self.target, self.uio = kind, param, target, uio

    def copy(self):
        return Segment(self.kind, self.param, self.target, self.uio)


class Profile:
    def __init__(self, name, head, segments):
        self.name, self.head, self.segments = name, head, segments

    def copy(self):
        return Profile(self.name, self.head, [s.copy() for s in self.segments])

    def plan(self, start_sp):
        """(segment index, seconds, set point at start, set point at end) for each timed step."""
        steps, sp, i, repeats = [], start_sp, 0, {}
        while i < len(self.segments) and len(steps) < 1000:
            seg = self.segments[i]
            if seg.kind == SEG_END:
                break
            if seg.kind == SEG_RATE:
                secs = abs(seg.target - sp) * 60.0 / seg.param if seg.param > 0 else 0.0
                steps.append((i, secs, sp, seg.target))
                sp = seg.target
            elif seg.kind == SEG_TIME:
                steps.append((i, float(seg.param), sp, seg.target))
                sp = seg.target
            elif seg.kind == SEG_DWELL:
                steps.append((i, float(seg.param), sp, sp))
            elif seg.kind == SEG_STEP:
                sp = seg.target
                steps.append((i, 0.0, sp, sp))
            elif seg.kind == SEG_CALL:
                count, back = (int(seg.param) >> 8) & 0xFF, int(seg.param) & 0xFF
                done = repeats.get(i, 0)
                if done < count and back < i:
                    repeats[i] = done + 1
                    i = back
                    continue
            i += 1
        return steps

    def minutes(self):
        return int(sum(s[1] for s in self.plan(self.segments[0].target if self.segments else 0)) // 60)


def factory_profile(number, head):
    return Profile("Profile %d" % number, head, [
        Segment(SEG_STEP, 0, 20.0),
        Segment(SEG_RATE, 1.0, 20.0 - number),
        Segment(SEG_DWELL, 600, 20.0 - number),
        Segment(SEG_RATE, 2.0, -40.0),
        Segment(SEG_END, 0, -40.0)])


class Unit:
    def __init__(self, speed, address):
        self.speed, self.address = speed, address
        self.model, self.year, self.week, self.serial = "CZ", 15, 31, 42
        self.slope, self.offset = 1.0, 0.0
        self.firmware, self.compat = (2, 70), 1
        self.clone_file = 1.02
        self.head, self.head_id = 3, "Flat"
        self.heads = [[0, 1.0, 2.0, 12.34, -90.0, 25.0, 5.0, 5.0] for _ in range(10)]
        self.stored = [factory_profile(n, 3) for n in range(1, 11)]
        self.working = self.stored[0].copy()
        self.loaded = 1
        # A run uses its own copy of the working profile, so profiles can be read and edited
        # while it goes on.
        self.run, self.run_number = self.working.copy(), 1
        self.state = READY
        self.sp = self.plate = 20.0
        self.pid = [10.0, 0.5, 2.0]
        self.tune_status, self.tune_done_at, self.pid_saved = 0, 0.0, 0
        self.registers = {}
        self.run_start = self.paused_at = 0.0
        self.paused_total = 0.0
        self.segment = 0
        self.left_profile = self.left_segment = 0.0
        self.last_tick = time.monotonic()

    # -- time -----------------------------------------------------------------------------
    def now(self):
        return time.monotonic() * self.speed

    def tick(self):
        t = time.monotonic()
        dt, self.last_tick = (t - self.last_tick) * self.speed, t
        if self.tune_status == 1 and self.now() >= self.tune_done_at:
            self.tune_status = 2
        if self.state == INITIALISING:
            if abs(self.plate - self.sp) < 0.5:
                self.state, self.run_start, self.paused_total = RUNNING, self.now(), 0.0
        if self.state == RUNNING:
            self.advance(self.now() - self.run_start - self.paused_total)
        # The plate follows the set point with a 5 s lag, at most 10 degrees a minute.
        step = (self.sp - self.plate) * min(1.0, dt / 5.0)
        limit = 10.0 / 60.0 * dt
        self.plate += max(-limit, min(limit, step))

    def advance(self, elapsed):
        steps = self.run.plan(self.run.segments[0].target)
        total = sum(s[1] for s in steps)
        t = 0.0
        for index, secs, sp0, sp1 in steps:
            if elapsed < t + secs:
                part = (elapsed - t) / secs if secs else 1.0
                self.segment, self.sp = index, sp0 + (sp1 - sp0) * part
                self.left_segment, self.left_profile = t + secs - elapsed, total - elapsed
                return
            t += secs
        self.state, self.left_segment, self.left_profile = END, 0.0, 0.0
        self.segment = len(self.run.segments) - 1
        if steps:
            self.sp = steps[-1][3]

    # -- states ---------------------------------------------------------------------------
    def set_state(self, new):
        running = self.state in (RUNNING, INITIALISING)
        if new > 6:
            raise UnitError(11)
        if new == self.state:
            raise UnitError(21)
        if new == RUNNING:
            if running or self.state == PAUSED:
                raise UnitError(20)
            self.check_profile()
            if self.working.head != self.head:
                raise UnitError(85)
            self.run, self.run_number = self.working.copy(), self.loaded
            self.sp, self.segment, self.run_start = self.run.segments[0].target, 0, 0.0
            self.left_profile = sum(s[1] for s in self.run.plan(self.sp))
            self.state = INITIALISING
        elif new == PAUSED:
            if not running:
                raise UnitError(20)
            self.state, self.paused_at = PAUSED, self.now()
        elif new == CONTINUE:
            if self.state != PAUSED:
                raise UnitError(20)
            self.paused_total += self.now() - self.paused_at
            self.state = RUNNING if self.run_start else INITIALISING
        elif new in (STOPPED, READY, DIAGNOSTICS):
            if new == DIAGNOSTICS and running:
                raise UnitError(20)
            self.state = new
            self.left_profile = self.left_segment = 0.0
        elif new == INITIALISING:
            raise UnitError(20)

    def check_profile(self):
        segs = self.working.segments
        if not segs or not any(s.kind == SEG_END for s in segs):
            raise UnitError(81)
        head = self.heads[self.working.head] if 0 <= self.working.head < 10 else self.heads[0]
        for s in segs:
            if s.kind != SEG_END and not head[4] <= s.target <= head[5]:
                raise UnitError(86)
            if s.kind == SEG_RATE and not 0 < s.param <= max(head[6], head[7]):
                raise UnitError(87)
            if s.kind in (SEG_TIME, SEG_DWELL) and s.param < 6:
                raise UnitError(88)

    def current(self):
        """The profile number of the run going on, else of the working profile."""
        return self.run_number if self.state in (RUNNING, INITIALISING, PAUSED) else self.loaded

    def busy(self):
        if self.state in (RUNNING, INITIALISING, PAUSED):
            raise UnitError(12)

    def slot(self, number):
        if number == 0:
            return self.working
        if 1 <= number <= 10:
            return self.stored[number - 1]
        raise UnitError(23)

    # -- '**' commands --------------------------------------------------------------------
    def command(self, p):
        letter = chr(p[0])
        handler = getattr(self, "cmd_" + {">": "copy", ".": "check", "+": "pid"}.get(letter, letter), None)
        if handler is None or not (letter.isalpha() or letter in ">.+"):
            raise UnitError(22)
        try:
            return [p[0]] + handler(p)
        except IndexError:
            raise UnitError(11)

    def cmd_X(self, p):
        return [0, 0, ord(self.model[0]), ord(self.model[1]), self.year, self.week, self.serial,
                self.firmware[0], self.firmware[1], self.compat]

    def cmd_M(self, p):
        seg = self.run.segments[self.segment] if self.segment < len(self.run.segments) else None
        uio = seg.uio if seg and self.state in (RUNNING, PAUSED) else 0
        lights = (0x10 if self.state == READY else 0) | (0x08 if uio & 0x06 else 0) | \
                 (0x04 if self.state in (RUNNING, INITIALISING) else 0) | \
                 (0x02 if self.sp > self.plate + 0.5 else 0)
        heat = int(min(100, max(0, (self.sp - self.plate) * 20)))
        cool = int(min(100, max(0, (self.plate - self.sp) * 20)))
        return (b16(self.sp, 100) + b16(self.plate, 100) +
                [0, lights, 1 if cool else 0, heat, cool, self.state, self.current(), self.segment] +
                list(struct.pack(">HH", min(65535, int(self.left_profile)), min(65535, int(self.left_segment)))))

    def cmd_copy(self, p):
        direction, location = p[1], p[2]
        if location == 0:
            raise UnitError(23)
        target = self.slot(location)
        if direction > 2:
            raise UnitError(11)
        if direction == 0:
            self.stored[location - 1] = Profile(target.name, self.working.head,
                                                [s.copy() for s in self.working.segments])
        elif direction == 1:
            self.working, self.loaded = target.copy(), location
        else:
            return [2, location, len(target.name)] + list(target.name.encode("latin-1"))
        return [direction, location]

    def cmd_S(self, p):
        self.set_state(p[1])
        return [p[1]]

    def cmd_g(self, p):
        if s16(p[14], p[15], 1) != FACTORY_SAVE:
            raise UnitError(11)
        self.model = chr(p[1]) + chr(p[2])
        self.year, self.week, self.serial = p[3], p[4], p[5]
        self.slope = struct.unpack(">f", bytes(p[6:10]))[0]
        self.offset = struct.unpack(">f", bytes(p[10:14]))[0]
        return []

    def cmd_G(self, p):
        return ([ord(self.model[0]), ord(self.model[1]), self.year, self.week, self.serial] +
                list(struct.pack(">ff", self.slope, self.offset)))

    def cmd_c(self, p):
        if not 1 <= len(p) - 2 <= 19:
            raise UnitError(11)
        self.head, self.head_id = p[1], bytes(p[2:]).decode("latin-1")
        return []

    def cmd_C(self, p):
        return [self.head] + list(self.head_id.encode("latin-1"))

    def cmd_h(self, p):
        number, kind = p[1], p[2]
        segs = self.working.segments
        if number >= MAX_SEGMENTS or number > len(segs):
            raise UnitError(23)
        if kind not in SEG_TYPES:
            raise UnitError(11)
        param = p[3] * 256 + p[4]
        if kind == SEG_RATE:
            param = s16(p[3], p[4], 100)
        seg = Segment(kind, param, s16(p[5], p[6], 100), p[7])
        if number == len(segs):
            segs.append(seg)
        elif segs[number].kind == SEG_END and kind != SEG_END and number + 1 < MAX_SEGMENTS:
            segs.insert(number, seg)  # the End moves on after it: the program stays ended
        else:
            segs[number] = seg
        if kind == SEG_END:
            del segs[number + 1:]
        return [number]

    def cmd_H(self, p):
        number = p[1]
        if number >= len(self.working.segments):
            raise UnitError(23)
        s = self.working.segments[number]
        param = b16(s.param, 100) if s.kind == SEG_RATE else [(int(s.param) >> 8) & 0xFF, int(s.param) & 0xFF]
        return [number, s.kind] + param + b16(s.target, 100) + [s.uio]

    def cmd_check(self, p):
        self.check_profile()
        return []

    def cmd_p(self, p):
        target = self.slot(p[1])
        if len(p) == 2:
            if p[1] == 0:
                raise UnitError(23)
            self.working, self.loaded = target.copy(), p[1]
            return [p[1]]
        length = p[3]
        if not 1 <= length <= 16 or len(p) < 4 + length:
            raise UnitError(11)
        target.head, target.name = p[2], bytes(p[4:4 + length]).decode("latin-1")
        return [p[1]]

    def cmd_P(self, p):
        target = self.slot(p[1])
        return [p[1]] + list(struct.pack(">H", min(65535, target.minutes()))) + \
            [target.head, len(target.name)] + list(target.name.encode("latin-1"))

    def cmd_m(self, p):
        # 0: the host lets go of the unit (diagnostics ends, an idle unit shows ready);
        # 1: clear a stopped or ended run back to ready.
        if p[1] == 0:
            if self.state in (DIAGNOSTICS, STOPPED, END):
                self.state = READY
        elif p[1] == 1:
            if self.state not in (STOPPED, END):
                raise UnitError(20)
            self.state = READY
        else:
            raise UnitError(22)
        return [p[1]]

    def cmd_pid(self, p):
        direction = p[1]
        if direction == 0:
            return [0] + b16(self.pid[0], 100) + b16(self.pid[1], 10000) + b16(self.pid[2], 100)
        if direction == 1:
            self.pid = [s16(p[2], p[3], 100), s16(p[4], p[5], 10000), s16(p[6], p[7], 100)]
            self.pid_saved = 1
            return [1]
        if direction == 2:
            self.busy()
            self.tune_status, self.tune_done_at = 1, self.now() + 10
            return [2]
        if direction == 3:
            return [3, self.tune_status]
        if direction == 4:
            self.pid_saved = 0
            return [4]
        if direction == 5:
            return [5, self.pid_saved]
        raise UnitError(11)

    def cmd_B(self, p):
        if p[1] > 9:
            raise UnitError(23)
        h = self.heads[p[1]]
        return ([p[1], h[0]] + list(struct.pack(">fff", h[1], h[2], h[3])) +
                b16(h[4], 100) + b16(h[5], 100) + b16(h[6], 100) + b16(h[7], 100))

    def cmd_b(self, p):
        if p[1] > 9:
            raise UnitError(23)
        x2, x, c = struct.unpack(">fff", bytes(p[3:15]))
        lo, hi = s16(p[15], p[16], 100), s16(p[17], p[18], 100)
        if lo >= hi:
            raise UnitError(86)
        self.heads[p[1]] = [p[2], x2, x, c, lo, hi, s16(p[19], p[20], 100), s16(p[21], p[22], 100)]
        return [p[1]]

    # -- registers (2.70 map) -------------------------------------------------------------
    def read_register(self, a):
        if a in (1, 2, 10259):
            value = {1: self.plate, 2: self.sp, 10259: self.working.segments[0].target}[a] * 100
        elif a == 4:
            value = (self.sp - self.plate) * 200
        elif a == 107:
            value = int("%d%02d" % self.firmware, 16)
        elif 4964 <= a <= 4969:
            value = [1, self.head, self.year, self.week, self.serial, 0][a - 4964]
        elif a in (5193, 5194, 5195, 5201, 258, 4902):
            value = {5193: self.current(), 5194: self.segment, 5195: self.state,
                     5201: self.left_profile / 60, 258: 0, 4902: self.state == READY}[a]
        elif a in (45773, 45774):
            value = struct.pack(">I", int(self.left_segment * 1000))[(a - 45773) * 2:][:2]
            return value[0] * 256 + value[1]
        elif a in (50781, 50782):
            value = struct.pack(">f", self.clone_file)[(a - 50781) * 2:][:2]
            return value[0] * 256 + value[1]
        elif 21365 <= a < 21365 + 8:
            name = self.working.name.encode("latin-1").ljust(16, b"\0")
            i = (a - 21365) * 2
            return name[i] * 256 + name[i + 1]
        else:
            return self.registers.get(a, 0)
        return int(round(value)) & 0xFFFF

    def write_register(self, a, value):
        signed = value - 65536 if value > 32767 else value
        if a == 2 and self.state not in (RUNNING, INITIALISING):
            self.sp = signed / 100.0
        elif a == 10259:
            self.working.segments[0].target = signed / 100.0
        elif 4964 <= a <= 4968:
            if a == 4965:
                self.head = value
            elif a > 4965:
                setattr(self, ("year", "week", "serial")[a - 4966], value & 0xFF)
        else:
            self.registers[a] = value

    def modbus(self, frame):
        unit, fn = frame[0], frame[1]
        start = frame[2] * 256 + frame[3]
        count = frame[4] * 256 + frame[5]
        if fn in (3, 4):
            if not 1 <= count <= 125:
                return [unit, fn | 0x80, 3]
            data = []
            for a in range(start, start + count):
                data += [(self.read_register(a) >> 8) & 0xFF, self.read_register(a) & 0xFF]
            return [unit, fn, len(data)] + data
        if fn == 16:
            for i in range(count):
                self.write_register(start + i, frame[7 + 2 * i] * 256 + frame[8 + 2 * i])
            return [unit, fn, frame[2], frame[3], frame[4], frame[5]]
        return [unit, fn | 0x80, 1]


def frame_reply(payload):
    body = [42, 42, len(payload)] + payload
    xor = 0
    for b in body:
        xor ^= b
    return bytes(body + [xor, sum(body) & 0xFF])


def take_frame(buf, unit):
    """Returns (frame kind, frame, rest) for the first whole frame in buf, or None."""
    if len(buf) >= 2 and buf[0] == 42 and buf[1] == 42:
        if len(buf) < 3 or len(buf) < buf[2] + 5:
            return None
        n = buf[2]
        return "star", buf[:n + 5], buf[n + 5:]
    if len(buf) >= 2 and buf[1] in (3, 4):
        size = 8
    elif len(buf) >= 7 and buf[1] == 16:
        size = 9 + buf[6]
    elif len(buf) >= 2:
        return "junk", buf[:1], buf[1:]
    else:
        return None
    if len(buf) < size:
        return None
    return "modbus", buf[:size], buf[size:]


def answer(unit, kind, frame):
    if kind == "star":
        n = frame[2]
        body, xor, add = frame[:n + 3], frame[n + 3], frame[n + 4]
        x = 0
        for b in body:
            x ^= b
        if x != xor or sum(body) & 0xFF != add:
            return b""
        try:
            return frame_reply(unit.command(list(frame[3:n + 3])))
        except UnitError as e:
            return frame_reply([ord("E"), e.code])
    if kind == "modbus":
        if crc16(frame[:-2]) != frame[-2] | (frame[-1] << 8) or frame[0] != unit.address:
            return b""
        reply = unit.modbus(frame)
        crc = crc16(reply)
        return bytes(reply + [crc & 0xFF, crc >> 8])
    return b""


def main():
    parser = argparse.ArgumentParser(description=__doc__.splitlines()[0])
    parser.add_argument("--link", required=True, help="path to link to the port end")
    parser.add_argument("--speed", type=float, default=1.0, help="time runs this many times faster")
    parser.add_argument("--address", type=int, default=1, help="the unit's register-protocol address")
    args = parser.parse_args()

    master, slave = os.openpty()
    tty.setraw(slave)
    port = os.ttyname(slave)
    if os.path.lexists(args.link):
        os.remove(args.link)
    os.symlink(port, args.link)
    print(args.link, flush=True)

    unit = Unit(args.speed, args.address)
    buf = b""
    try:
        while True:
            ready, _, _ = select.select([master], [], [], 0.05)
            unit.tick()
            if not ready:
                continue
            try:
                buf += os.read(master, 1024)
            except OSError:
                time.sleep(0.05)
                continue
            while True:
                found = take_frame(buf, unit)
                if found is None:
                    break
                kind, frame, buf = found
                reply = answer(unit, kind, frame)
                if reply:
                    os.write(master, reply)
    except KeyboardInterrupt:
        pass
    finally:
        if os.path.islink(args.link):
            os.remove(args.link)


if __name__ == "__main__":
    sys.exit(main())
