-- The patient portal's database with a few sample rows. run.sh loads it when the database is
-- first made.
CREATE DATABASE portal;
USE portal;

CREATE TABLE patients (id INT PRIMARY KEY, name VARCHAR(100) NOT NULL);
CREATE TABLE doctors (id INT PRIMARY KEY, name VARCHAR(100) NOT NULL);
CREATE TABLE hospitals (id INT PRIMARY KEY, name VARCHAR(100) NOT NULL);
CREATE TABLE sessions (id INT PRIMARY KEY, code VARCHAR(10) NOT NULL, name VARCHAR(50) NOT NULL);
CREATE TABLE appointments (
    id INT AUTO_INCREMENT PRIMARY KEY,
    patient_id INT NOT NULL REFERENCES patients (id),
    doctor_id INT NOT NULL REFERENCES doctors (id),
    hospital_id INT NOT NULL REFERENCES hospitals (id),
    session_id INT NOT NULL REFERENCES sessions (id),
    ptd_datetime DATETIME NOT NULL,
    token INT NOT NULL,
    status VARCHAR(20) NOT NULL
);

INSERT INTO patients VALUES (1, 'Anna Perera'), (2, 'Ruwan Silva'), (3, 'Nimal Fernando');
INSERT INTO doctors VALUES (1, 'Kamal Jayasinghe'), (2, 'Sarah Mendis'), (3, 'Priya Ratnayake');
INSERT INTO hospitals VALUES (1, 'City General Hospital'), (2, 'Lakeside Medical Centre');
INSERT INTO sessions VALUES (1, 'MOR', 'Morning'), (2, 'EVE', 'Evening');
INSERT INTO appointments (patient_id, doctor_id, hospital_id, session_id, ptd_datetime, token, status) VALUES
    (1, 1, 1, 1, '2026-12-20 09:30', 5, 'Pending'),
    (2, 2, 2, 2, '2026-11-28 17:15', 12, 'Cancelled'),
    (1, 1, 1, 1, '2026-11-02 10:00', 3, 'Visited'),
    (2, 3, 2, 2, '2026-10-15 18:40', 8, 'Not Visited'),
    (3, 2, 1, 2, '2026-09-09 16:05', 1, 'Visited'),
    (3, 3, 2, 1, '2026-08-21 08:45', 7, 'Pending');

CREATE USER 'portal'@'127.0.0.1' IDENTIFIED BY 'portal';
GRANT SELECT ON portal.* TO 'portal'@'127.0.0.1';
